Option Strict Off
Option Explicit On

Partial Public Class DataSetTABLA_ITEMS_VENTA
    Inherits Global.System.Data.DataSet

    Private tableTABLA_ITEMS_VENTA_BULTOS As TABLA_ITEMS_VENTA_BULTOSDataTable
    Private tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetTABLA_ITEMS_VENTA"
        Me.tableTABLA_ITEMS_VENTA_BULTOS = New TABLA_ITEMS_VENTA_BULTOSDataTable()
        MyBase.Tables.Add(Me.tableTABLA_ITEMS_VENTA_BULTOS)
        Me.tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK = New TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKDataTable()
        MyBase.Tables.Add(Me.tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK)
    End Sub

    Public ReadOnly Property TABLA_ITEMS_VENTA_BULTOS() As TABLA_ITEMS_VENTA_BULTOSDataTable
        Get
            Return Me.tableTABLA_ITEMS_VENTA_BULTOS
        End Get
    End Property

    Public ReadOnly Property TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK() As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKDataTable
        Get
            Return Me.tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK
        End Get
    End Property

    Public Delegate Sub TABLA_ITEMS_VENTA_BULTOSRowChangeEventHandler(ByVal sender As Object, ByVal e As TABLA_ITEMS_VENTA_BULTOSRowChangeEvent)

    Partial Public Class TABLA_ITEMS_VENTA_BULTOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of TABLA_ITEMS_VENTA_BULTOSRow)

        Private columnCODIGO_ELEMENTO As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn
        Private columnPORCENTAJE_PRECIO As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "TABLA_ITEMS_VENTA_BULTOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property CODIGO_ELEMENTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_ELEMENTO
            End Get
        End Property

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property PORCENTAJE_PRECIOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPORCENTAJE_PRECIO
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As TABLA_ITEMS_VENTA_BULTOSRow
            Get
                Return CType(Me.Rows(index), TABLA_ITEMS_VENTA_BULTOSRow)
            End Get
        End Property

        Public Event TABLA_ITEMS_VENTA_BULTOSRowChanging As TABLA_ITEMS_VENTA_BULTOSRowChangeEventHandler
        Public Event TABLA_ITEMS_VENTA_BULTOSRowChanged As TABLA_ITEMS_VENTA_BULTOSRowChangeEventHandler
        Public Event TABLA_ITEMS_VENTA_BULTOSRowDeleting As TABLA_ITEMS_VENTA_BULTOSRowChangeEventHandler
        Public Event TABLA_ITEMS_VENTA_BULTOSRowDeleted As TABLA_ITEMS_VENTA_BULTOSRowChangeEventHandler

        Public Overloads Sub AddTABLA_ITEMS_VENTA_BULTOSRow(ByVal row As TABLA_ITEMS_VENTA_BULTOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnCODIGO_ELEMENTO = MyBase.Columns("CODIGO_ELEMENTO")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnPORCENTAJE_PRECIO = MyBase.Columns("PORCENTAJE_PRECIO")
        End Sub

        Private Sub InitClass()
            Me.columnCODIGO_ELEMENTO = New Global.System.Data.DataColumn("CODIGO_ELEMENTO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_ELEMENTO)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
            Me.columnPORCENTAJE_PRECIO = New Global.System.Data.DataColumn("PORCENTAJE_PRECIO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_PRECIO)
        End Sub

        Public Function NewTABLA_ITEMS_VENTA_BULTOSRow() As TABLA_ITEMS_VENTA_BULTOSRow
            Return CType(Me.NewRow, TABLA_ITEMS_VENTA_BULTOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TABLA_ITEMS_VENTA_BULTOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TABLA_ITEMS_VENTA_BULTOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent TABLA_ITEMS_VENTA_BULTOSRowChanged(Me, New TABLA_ITEMS_VENTA_BULTOSRowChangeEvent(CType(e.Row, TABLA_ITEMS_VENTA_BULTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent TABLA_ITEMS_VENTA_BULTOSRowChanging(Me, New TABLA_ITEMS_VENTA_BULTOSRowChangeEvent(CType(e.Row, TABLA_ITEMS_VENTA_BULTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent TABLA_ITEMS_VENTA_BULTOSRowDeleted(Me, New TABLA_ITEMS_VENTA_BULTOSRowChangeEvent(CType(e.Row, TABLA_ITEMS_VENTA_BULTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent TABLA_ITEMS_VENTA_BULTOSRowDeleting(Me, New TABLA_ITEMS_VENTA_BULTOSRowChangeEvent(CType(e.Row, TABLA_ITEMS_VENTA_BULTOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class TABLA_ITEMS_VENTA_BULTOSRow
        Inherits Global.System.Data.DataRow

        Private tableTABLA_ITEMS_VENTA_BULTOS As TABLA_ITEMS_VENTA_BULTOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTABLA_ITEMS_VENTA_BULTOS = CType(Me.Table, TABLA_ITEMS_VENTA_BULTOSDataTable)
        End Sub

        Public Property CODIGO_ELEMENTO() As String
            Get
                Try
                    Return CType(Me(Me.tableTABLA_ITEMS_VENTA_BULTOS.CODIGO_ELEMENTOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_ELEMENTO' in table 'TABLA_ITEMS_VENTA_BULTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableTABLA_ITEMS_VENTA_BULTOS.CODIGO_ELEMENTOColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableTABLA_ITEMS_VENTA_BULTOS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'TABLA_ITEMS_VENTA_BULTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableTABLA_ITEMS_VENTA_BULTOS.CANTIDADColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_PRECIO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableTABLA_ITEMS_VENTA_BULTOS.PORCENTAJE_PRECIOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_PRECIO' in table 'TABLA_ITEMS_VENTA_BULTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableTABLA_ITEMS_VENTA_BULTOS.PORCENTAJE_PRECIOColumn) = value
            End Set
        End Property

        Public Function IsCODIGO_ELEMENTONull() As Boolean
            Return Me.IsNull(Me.tableTABLA_ITEMS_VENTA_BULTOS.CODIGO_ELEMENTOColumn)
        End Function

        Public Sub SetCODIGO_ELEMENTONull()
            Me(Me.tableTABLA_ITEMS_VENTA_BULTOS.CODIGO_ELEMENTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableTABLA_ITEMS_VENTA_BULTOS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableTABLA_ITEMS_VENTA_BULTOS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_PRECIONull() As Boolean
            Return Me.IsNull(Me.tableTABLA_ITEMS_VENTA_BULTOS.PORCENTAJE_PRECIOColumn)
        End Function

        Public Sub SetPORCENTAJE_PRECIONull()
            Me(Me.tableTABLA_ITEMS_VENTA_BULTOS.PORCENTAJE_PRECIOColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class TABLA_ITEMS_VENTA_BULTOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As TABLA_ITEMS_VENTA_BULTOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As TABLA_ITEMS_VENTA_BULTOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As TABLA_ITEMS_VENTA_BULTOSRow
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

    Public Delegate Sub TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEventHandler(ByVal sender As Object, ByVal e As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEvent)

    Partial Public Class TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKDataTable
        Inherits Global.System.Data.TypedTableBase(Of TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow)

        Private columnTIPO As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK"
            Me.InitClass()
        End Sub

        Public ReadOnly Property TIPOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow
            Get
                Return CType(Me.Rows(index), TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow)
            End Get
        End Property

        Public Event TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChanging As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEventHandler
        Public Event TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChanged As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEventHandler
        Public Event TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowDeleting As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEventHandler
        Public Event TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowDeleted As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEventHandler

        Public Overloads Sub AddTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow(ByVal row As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnTIPO = MyBase.Columns("TIPO")
        End Sub

        Private Sub InitClass()
            Me.columnTIPO = New Global.System.Data.DataColumn("TIPO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO)
        End Sub

        Public Function NewTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow() As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow
            Return CType(Me.NewRow, TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChanged(Me, New TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEvent(CType(e.Row, TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChanging(Me, New TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEvent(CType(e.Row, TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowDeleted(Me, New TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEvent(CType(e.Row, TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowDeleting(Me, New TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEvent(CType(e.Row, TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow), e.Action))
        End Sub

    End Class

    Partial Public Class TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow
        Inherits Global.System.Data.DataRow

        Private tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK = CType(Me.Table, TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKDataTable)
        End Sub

        Public Property TIPO() As String
            Get
                Try
                    Return CType(Me(Me.tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK.TIPOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO' in table 'TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK.TIPOColumn) = value
            End Set
        End Property

        Public Function IsTIPONull() As Boolean
            Return Me.IsNull(Me.tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK.TIPOColumn)
        End Function

        Public Sub SetTIPONull()
            Me(Me.tableTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK.TIPOColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow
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
