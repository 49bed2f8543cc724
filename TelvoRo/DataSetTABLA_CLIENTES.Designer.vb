Option Strict Off
Option Explicit On

Partial Public Class DataSetTABLA_CLIENTES
    Inherits Global.System.Data.DataSet

    Private tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS As TABLA_CLIENTES_EXCLUSION_IMPUESTOSDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetTABLA_CLIENTES"
        Me.tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS = New TABLA_CLIENTES_EXCLUSION_IMPUESTOSDataTable()
        MyBase.Tables.Add(Me.tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS)
    End Sub

    Public ReadOnly Property TABLA_CLIENTES_EXCLUSION_IMPUESTOS() As TABLA_CLIENTES_EXCLUSION_IMPUESTOSDataTable
        Get
            Return Me.tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS
        End Get
    End Property

    Public Delegate Sub TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEventHandler(ByVal sender As Object, ByVal e As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEvent)

    Partial Public Class TABLA_CLIENTES_EXCLUSION_IMPUESTOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow)

        Private columnCODIGO_IMPUESTO As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "TABLA_CLIENTES_EXCLUSION_IMPUESTOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property CODIGO_IMPUESTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_IMPUESTO
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow
            Get
                Return CType(Me.Rows(index), TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow)
            End Get
        End Property

        Public Event TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChanging As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEventHandler
        Public Event TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChanged As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEventHandler
        Public Event TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowDeleting As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEventHandler
        Public Event TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowDeleted As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEventHandler

        Public Overloads Sub AddTABLA_CLIENTES_EXCLUSION_IMPUESTOSRow(ByVal row As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnCODIGO_IMPUESTO = MyBase.Columns("CODIGO_IMPUESTO")
        End Sub

        Private Sub InitClass()
            Me.columnCODIGO_IMPUESTO = New Global.System.Data.DataColumn("CODIGO_IMPUESTO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_IMPUESTO)
        End Sub

        Public Function NewTABLA_CLIENTES_EXCLUSION_IMPUESTOSRow() As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow
            Return CType(Me.NewRow, TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChanged(Me, New TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEvent(CType(e.Row, TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChanging(Me, New TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEvent(CType(e.Row, TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowDeleted(Me, New TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEvent(CType(e.Row, TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowDeleting(Me, New TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEvent(CType(e.Row, TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow
        Inherits Global.System.Data.DataRow

        Private tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS As TABLA_CLIENTES_EXCLUSION_IMPUESTOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS = CType(Me.Table, TABLA_CLIENTES_EXCLUSION_IMPUESTOSDataTable)
        End Sub

        Public Property CODIGO_IMPUESTO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS.CODIGO_IMPUESTOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_IMPUESTO' in table 'TABLA_CLIENTES_EXCLUSION_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS.CODIGO_IMPUESTOColumn) = value
            End Set
        End Property

        Public Function IsCODIGO_IMPUESTONull() As Boolean
            Return Me.IsNull(Me.tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS.CODIGO_IMPUESTOColumn)
        End Function

        Public Sub SetCODIGO_IMPUESTONull()
            Me(Me.tableTABLA_CLIENTES_EXCLUSION_IMPUESTOS.CODIGO_IMPUESTOColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class TABLA_CLIENTES_EXCLUSION_IMPUESTOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

End Class
