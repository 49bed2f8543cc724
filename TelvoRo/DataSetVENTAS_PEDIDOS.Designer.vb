Option Strict Off
Option Explicit On

Partial Public Class DataSetVENTAS_PEDIDOS
    Inherits Global.System.Data.DataSet

    Private tableVENTAS_PEDIDOS_ITEMS As VENTAS_PEDIDOS_ITEMSDataTable
    Private tableVENTAS_PEDIDOS_IMPUESTOS As VENTAS_PEDIDOS_IMPUESTOSDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetVENTAS_PEDIDOS"
        Me.tableVENTAS_PEDIDOS_ITEMS = New VENTAS_PEDIDOS_ITEMSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_PEDIDOS_ITEMS)
        Me.tableVENTAS_PEDIDOS_IMPUESTOS = New VENTAS_PEDIDOS_IMPUESTOSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_PEDIDOS_IMPUESTOS)
    End Sub

    Public ReadOnly Property VENTAS_PEDIDOS_ITEMS() As VENTAS_PEDIDOS_ITEMSDataTable
        Get
            Return Me.tableVENTAS_PEDIDOS_ITEMS
        End Get
    End Property

    Public ReadOnly Property VENTAS_PEDIDOS_IMPUESTOS() As VENTAS_PEDIDOS_IMPUESTOSDataTable
        Get
            Return Me.tableVENTAS_PEDIDOS_IMPUESTOS
        End Get
    End Property

    Public Delegate Sub VENTAS_PEDIDOS_ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_PEDIDOS_ITEMSRowChangeEvent)

    Partial Public Class VENTAS_PEDIDOS_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_PEDIDOS_ITEMSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnDETALLES As Global.System.Data.DataColumn
        Private columnTIPO_UNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn
        Private columnPRECIO As Global.System.Data.DataColumn
        Private columnPRECIO_NETO As Global.System.Data.DataColumn
        Private columnPRECIO_TABLA_ITEMS As Global.System.Data.DataColumn
        Private columnPORCENTAJE_BONIFICACION As Global.System.Data.DataColumn
        Private columnTIPO_PORCENTAJE_IVA As Global.System.Data.DataColumn
        Private columnPORCENTAJE_IVA As Global.System.Data.DataColumn
        Private columnPORCENTAJE_IMPUESTO_INTERNO As Global.System.Data.DataColumn
        Private columnIMPUESTO_INTERNO_FIJO As Global.System.Data.DataColumn
        Private columnIMPUESTO_ICLYGN As Global.System.Data.DataColumn
        Private columnIMPUESTO_TH As Global.System.Data.DataColumn
        Private columnIMPORTE_BONIFICACION As Global.System.Data.DataColumn
        Private columnIMPORTE_DESCUENTO As Global.System.Data.DataColumn
        Private columnIMPORTE_GRAVADO As Global.System.Data.DataColumn
        Private columnIMPORTE_EXENTO As Global.System.Data.DataColumn
        Private columnIMPORTE_NO_GRAVADO As Global.System.Data.DataColumn
        Private columnIMPORTE_IVA As Global.System.Data.DataColumn
        Private columnIMPORTE_IMPUESTOS_INTERNOS As Global.System.Data.DataColumn
        Private columnIMPORTE_IMPUESTO_ICLYGN As Global.System.Data.DataColumn
        Private columnIMPORTE_IMPUESTO_TH As Global.System.Data.DataColumn
        Private columnIMPORTE_TOTAL As Global.System.Data.DataColumn
        Private columnCANTIDAD_IMPUTADO As Global.System.Data.DataColumn
        Private columnCANTIDAD_ANULADO As Global.System.Data.DataColumn
        Private columnCODIGO_ACTIVIDAD As Global.System.Data.DataColumn
        Private columnTIPO_ITEM_STOCK As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_PEDIDOS_ITEMS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property CODIGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO
            End Get
        End Property

        Public ReadOnly Property DESCRIPCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION
            End Get
        End Property

        Public ReadOnly Property DETALLESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDETALLES
            End Get
        End Property

        Public ReadOnly Property TIPO_UNIDAD_MEDIDAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_UNIDAD_MEDIDA
            End Get
        End Property

        Public ReadOnly Property UNIDAD_MEDIDAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNIDAD_MEDIDA
            End Get
        End Property

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property PRECIOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRECIO
            End Get
        End Property

        Public ReadOnly Property PRECIO_NETOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRECIO_NETO
            End Get
        End Property

        Public ReadOnly Property PRECIO_TABLA_ITEMSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRECIO_TABLA_ITEMS
            End Get
        End Property

        Public ReadOnly Property PORCENTAJE_BONIFICACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPORCENTAJE_BONIFICACION
            End Get
        End Property

        Public ReadOnly Property TIPO_PORCENTAJE_IVAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_PORCENTAJE_IVA
            End Get
        End Property

        Public ReadOnly Property PORCENTAJE_IVAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPORCENTAJE_IVA
            End Get
        End Property

        Public ReadOnly Property PORCENTAJE_IMPUESTO_INTERNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPORCENTAJE_IMPUESTO_INTERNO
            End Get
        End Property

        Public ReadOnly Property IMPUESTO_INTERNO_FIJOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPUESTO_INTERNO_FIJO
            End Get
        End Property

        Public ReadOnly Property IMPUESTO_ICLYGNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPUESTO_ICLYGN
            End Get
        End Property

        Public ReadOnly Property IMPUESTO_THColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPUESTO_TH
            End Get
        End Property

        Public ReadOnly Property IMPORTE_BONIFICACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_BONIFICACION
            End Get
        End Property

        Public ReadOnly Property IMPORTE_DESCUENTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_DESCUENTO
            End Get
        End Property

        Public ReadOnly Property IMPORTE_GRAVADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_GRAVADO
            End Get
        End Property

        Public ReadOnly Property IMPORTE_EXENTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_EXENTO
            End Get
        End Property

        Public ReadOnly Property IMPORTE_NO_GRAVADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_NO_GRAVADO
            End Get
        End Property

        Public ReadOnly Property IMPORTE_IVAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_IVA
            End Get
        End Property

        Public ReadOnly Property IMPORTE_IMPUESTOS_INTERNOSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_IMPUESTOS_INTERNOS
            End Get
        End Property

        Public ReadOnly Property IMPORTE_IMPUESTO_ICLYGNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_IMPUESTO_ICLYGN
            End Get
        End Property

        Public ReadOnly Property IMPORTE_IMPUESTO_THColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_IMPUESTO_TH
            End Get
        End Property

        Public ReadOnly Property IMPORTE_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_TOTAL
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_IMPUTADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_IMPUTADO
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_ANULADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_ANULADO
            End Get
        End Property

        Public ReadOnly Property CODIGO_ACTIVIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_ACTIVIDAD
            End Get
        End Property

        Public ReadOnly Property TIPO_ITEM_STOCKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_ITEM_STOCK
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_PEDIDOS_ITEMSRow
            Get
                Return CType(Me.Rows(index), VENTAS_PEDIDOS_ITEMSRow)
            End Get
        End Property

        Public Event VENTAS_PEDIDOS_ITEMSRowChanging As VENTAS_PEDIDOS_ITEMSRowChangeEventHandler
        Public Event VENTAS_PEDIDOS_ITEMSRowChanged As VENTAS_PEDIDOS_ITEMSRowChangeEventHandler
        Public Event VENTAS_PEDIDOS_ITEMSRowDeleting As VENTAS_PEDIDOS_ITEMSRowChangeEventHandler
        Public Event VENTAS_PEDIDOS_ITEMSRowDeleted As VENTAS_PEDIDOS_ITEMSRowChangeEventHandler

        Public Overloads Sub AddVENTAS_PEDIDOS_ITEMSRow(ByVal row As VENTAS_PEDIDOS_ITEMSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnDETALLES = MyBase.Columns("DETALLES")
            Me.columnTIPO_UNIDAD_MEDIDA = MyBase.Columns("TIPO_UNIDAD_MEDIDA")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnPRECIO = MyBase.Columns("PRECIO")
            Me.columnPRECIO_NETO = MyBase.Columns("PRECIO_NETO")
            Me.columnPRECIO_TABLA_ITEMS = MyBase.Columns("PRECIO_TABLA_ITEMS")
            Me.columnPORCENTAJE_BONIFICACION = MyBase.Columns("PORCENTAJE_BONIFICACION")
            Me.columnTIPO_PORCENTAJE_IVA = MyBase.Columns("TIPO_PORCENTAJE_IVA")
            Me.columnPORCENTAJE_IVA = MyBase.Columns("PORCENTAJE_IVA")
            Me.columnPORCENTAJE_IMPUESTO_INTERNO = MyBase.Columns("PORCENTAJE_IMPUESTO_INTERNO")
            Me.columnIMPUESTO_INTERNO_FIJO = MyBase.Columns("IMPUESTO_INTERNO_FIJO")
            Me.columnIMPUESTO_ICLYGN = MyBase.Columns("IMPUESTO_ICLYGN")
            Me.columnIMPUESTO_TH = MyBase.Columns("IMPUESTO_TH")
            Me.columnIMPORTE_BONIFICACION = MyBase.Columns("IMPORTE_BONIFICACION")
            Me.columnIMPORTE_DESCUENTO = MyBase.Columns("IMPORTE_DESCUENTO")
            Me.columnIMPORTE_GRAVADO = MyBase.Columns("IMPORTE_GRAVADO")
            Me.columnIMPORTE_EXENTO = MyBase.Columns("IMPORTE_EXENTO")
            Me.columnIMPORTE_NO_GRAVADO = MyBase.Columns("IMPORTE_NO_GRAVADO")
            Me.columnIMPORTE_IVA = MyBase.Columns("IMPORTE_IVA")
            Me.columnIMPORTE_IMPUESTOS_INTERNOS = MyBase.Columns("IMPORTE_IMPUESTOS_INTERNOS")
            Me.columnIMPORTE_IMPUESTO_ICLYGN = MyBase.Columns("IMPORTE_IMPUESTO_ICLYGN")
            Me.columnIMPORTE_IMPUESTO_TH = MyBase.Columns("IMPORTE_IMPUESTO_TH")
            Me.columnIMPORTE_TOTAL = MyBase.Columns("IMPORTE_TOTAL")
            Me.columnCANTIDAD_IMPUTADO = MyBase.Columns("CANTIDAD_IMPUTADO")
            Me.columnCANTIDAD_ANULADO = MyBase.Columns("CANTIDAD_ANULADO")
            Me.columnCODIGO_ACTIVIDAD = MyBase.Columns("CODIGO_ACTIVIDAD")
            Me.columnTIPO_ITEM_STOCK = MyBase.Columns("TIPO_ITEM_STOCK")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnDETALLES = New Global.System.Data.DataColumn("DETALLES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDETALLES)
            Me.columnTIPO_UNIDAD_MEDIDA = New Global.System.Data.DataColumn("TIPO_UNIDAD_MEDIDA", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_UNIDAD_MEDIDA)
            Me.columnUNIDAD_MEDIDA = New Global.System.Data.DataColumn("UNIDAD_MEDIDA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIDAD_MEDIDA)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
            Me.columnPRECIO = New Global.System.Data.DataColumn("PRECIO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO)
            Me.columnPRECIO_NETO = New Global.System.Data.DataColumn("PRECIO_NETO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO_NETO)
            Me.columnPRECIO_TABLA_ITEMS = New Global.System.Data.DataColumn("PRECIO_TABLA_ITEMS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO_TABLA_ITEMS)
            Me.columnPORCENTAJE_BONIFICACION = New Global.System.Data.DataColumn("PORCENTAJE_BONIFICACION", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_BONIFICACION)
            Me.columnTIPO_PORCENTAJE_IVA = New Global.System.Data.DataColumn("TIPO_PORCENTAJE_IVA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_PORCENTAJE_IVA)
            Me.columnPORCENTAJE_IVA = New Global.System.Data.DataColumn("PORCENTAJE_IVA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_IVA)
            Me.columnPORCENTAJE_IMPUESTO_INTERNO = New Global.System.Data.DataColumn("PORCENTAJE_IMPUESTO_INTERNO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_IMPUESTO_INTERNO)
            Me.columnIMPUESTO_INTERNO_FIJO = New Global.System.Data.DataColumn("IMPUESTO_INTERNO_FIJO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPUESTO_INTERNO_FIJO)
            Me.columnIMPUESTO_ICLYGN = New Global.System.Data.DataColumn("IMPUESTO_ICLYGN", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPUESTO_ICLYGN)
            Me.columnIMPUESTO_TH = New Global.System.Data.DataColumn("IMPUESTO_TH", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPUESTO_TH)
            Me.columnIMPORTE_BONIFICACION = New Global.System.Data.DataColumn("IMPORTE_BONIFICACION", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_BONIFICACION)
            Me.columnIMPORTE_DESCUENTO = New Global.System.Data.DataColumn("IMPORTE_DESCUENTO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_DESCUENTO)
            Me.columnIMPORTE_GRAVADO = New Global.System.Data.DataColumn("IMPORTE_GRAVADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_GRAVADO)
            Me.columnIMPORTE_EXENTO = New Global.System.Data.DataColumn("IMPORTE_EXENTO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_EXENTO)
            Me.columnIMPORTE_NO_GRAVADO = New Global.System.Data.DataColumn("IMPORTE_NO_GRAVADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_NO_GRAVADO)
            Me.columnIMPORTE_IVA = New Global.System.Data.DataColumn("IMPORTE_IVA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_IVA)
            Me.columnIMPORTE_IMPUESTOS_INTERNOS = New Global.System.Data.DataColumn("IMPORTE_IMPUESTOS_INTERNOS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_IMPUESTOS_INTERNOS)
            Me.columnIMPORTE_IMPUESTO_ICLYGN = New Global.System.Data.DataColumn("IMPORTE_IMPUESTO_ICLYGN", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_IMPUESTO_ICLYGN)
            Me.columnIMPORTE_IMPUESTO_TH = New Global.System.Data.DataColumn("IMPORTE_IMPUESTO_TH", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_IMPUESTO_TH)
            Me.columnIMPORTE_TOTAL = New Global.System.Data.DataColumn("IMPORTE_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_TOTAL)
            Me.columnCANTIDAD_IMPUTADO = New Global.System.Data.DataColumn("CANTIDAD_IMPUTADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_IMPUTADO)
            Me.columnCANTIDAD_ANULADO = New Global.System.Data.DataColumn("CANTIDAD_ANULADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_ANULADO)
            Me.columnCODIGO_ACTIVIDAD = New Global.System.Data.DataColumn("CODIGO_ACTIVIDAD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_ACTIVIDAD)
            Me.columnTIPO_ITEM_STOCK = New Global.System.Data.DataColumn("TIPO_ITEM_STOCK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_ITEM_STOCK)
        End Sub

        Public Function NewVENTAS_PEDIDOS_ITEMSRow() As VENTAS_PEDIDOS_ITEMSRow
            Return CType(Me.NewRow, VENTAS_PEDIDOS_ITEMSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_PEDIDOS_ITEMSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_PEDIDOS_ITEMSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_PEDIDOS_ITEMSRowChanged(Me, New VENTAS_PEDIDOS_ITEMSRowChangeEvent(CType(e.Row, VENTAS_PEDIDOS_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_PEDIDOS_ITEMSRowChanging(Me, New VENTAS_PEDIDOS_ITEMSRowChangeEvent(CType(e.Row, VENTAS_PEDIDOS_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_PEDIDOS_ITEMSRowDeleted(Me, New VENTAS_PEDIDOS_ITEMSRowChangeEvent(CType(e.Row, VENTAS_PEDIDOS_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_PEDIDOS_ITEMSRowDeleting(Me, New VENTAS_PEDIDOS_ITEMSRowChangeEvent(CType(e.Row, VENTAS_PEDIDOS_ITEMSRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_PEDIDOS_ITEMSRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_PEDIDOS_ITEMS As VENTAS_PEDIDOS_ITEMSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_PEDIDOS_ITEMS = CType(Me.Table, VENTAS_PEDIDOS_ITEMSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.RENGLONColumn) = value
            End Set
        End Property

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property DETALLES() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.DETALLESColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DETALLES' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.DETALLESColumn) = value
            End Set
        End Property

        Public Property TIPO_UNIDAD_MEDIDA() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_UNIDAD_MEDIDA' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDADColumn) = value
            End Set
        End Property

        Public Property PRECIO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIOColumn) = value
            End Set
        End Property

        Public Property PRECIO_NETO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIO_NETOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO_NETO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIO_NETOColumn) = value
            End Set
        End Property

        Public Property PRECIO_TABLA_ITEMS() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIO_TABLA_ITEMSColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO_TABLA_ITEMS' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIO_TABLA_ITEMSColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_BONIFICACION() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_BONIFICACIONColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_BONIFICACION' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_BONIFICACIONColumn) = value
            End Set
        End Property

        Public Property TIPO_PORCENTAJE_IVA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_PORCENTAJE_IVAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_PORCENTAJE_IVA' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_PORCENTAJE_IVAColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_IVA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_IVAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_IVA' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_IVAColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_IMPUESTO_INTERNO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_IMPUESTO_INTERNO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn) = value
            End Set
        End Property

        Public Property IMPUESTO_INTERNO_FIJO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_INTERNO_FIJOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPUESTO_INTERNO_FIJO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_INTERNO_FIJOColumn) = value
            End Set
        End Property

        Public Property IMPUESTO_ICLYGN() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_ICLYGNColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPUESTO_ICLYGN' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_ICLYGNColumn) = value
            End Set
        End Property

        Public Property IMPUESTO_TH() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_THColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPUESTO_TH' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_THColumn) = value
            End Set
        End Property

        Public Property IMPORTE_BONIFICACION() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_BONIFICACIONColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_BONIFICACION' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_BONIFICACIONColumn) = value
            End Set
        End Property

        Public Property IMPORTE_DESCUENTO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_DESCUENTOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_DESCUENTO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_DESCUENTOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_GRAVADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_GRAVADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_GRAVADO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_GRAVADOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_EXENTO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_EXENTOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_EXENTO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_EXENTOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_NO_GRAVADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_NO_GRAVADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_NO_GRAVADO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_NO_GRAVADOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IVA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IVAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IVA' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IVAColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IMPUESTOS_INTERNOS() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IMPUESTOS_INTERNOS' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IMPUESTO_ICLYGN() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IMPUESTO_ICLYGN' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IMPUESTO_TH() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTO_THColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IMPUESTO_TH' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTO_THColumn) = value
            End Set
        End Property

        Public Property IMPORTE_TOTAL() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_TOTALColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_TOTAL' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_TOTALColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_IMPUTADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDAD_IMPUTADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_IMPUTADO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDAD_IMPUTADOColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_ANULADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDAD_ANULADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_ANULADO' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDAD_ANULADOColumn) = value
            End Set
        End Property

        Public Property CODIGO_ACTIVIDAD() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.CODIGO_ACTIVIDADColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_ACTIVIDAD' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.CODIGO_ACTIVIDADColumn) = value
            End Set
        End Property

        Public Property TIPO_ITEM_STOCK() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_ITEM_STOCKColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ITEM_STOCK' in table 'VENTAS_PEDIDOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_ITEM_STOCKColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDETALLESNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.DETALLESColumn)
        End Function

        Public Sub SetDETALLESNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.DETALLESColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_UNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetTIPO_UNIDAD_MEDIDANull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIOColumn)
        End Function

        Public Sub SetPRECIONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIO_NETONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIO_NETOColumn)
        End Function

        Public Sub SetPRECIO_NETONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIO_NETOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIO_TABLA_ITEMSNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIO_TABLA_ITEMSColumn)
        End Function

        Public Sub SetPRECIO_TABLA_ITEMSNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.PRECIO_TABLA_ITEMSColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_BONIFICACIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_BONIFICACIONColumn)
        End Function

        Public Sub SetPORCENTAJE_BONIFICACIONNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_BONIFICACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_PORCENTAJE_IVANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_PORCENTAJE_IVAColumn)
        End Function

        Public Sub SetTIPO_PORCENTAJE_IVANull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_PORCENTAJE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_IVANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_IVAColumn)
        End Function

        Public Sub SetPORCENTAJE_IVANull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_IMPUESTO_INTERNONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn)
        End Function

        Public Sub SetPORCENTAJE_IMPUESTO_INTERNONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPUESTO_INTERNO_FIJONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_INTERNO_FIJOColumn)
        End Function

        Public Sub SetIMPUESTO_INTERNO_FIJONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_INTERNO_FIJOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPUESTO_ICLYGNNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_ICLYGNColumn)
        End Function

        Public Sub SetIMPUESTO_ICLYGNNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_ICLYGNColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPUESTO_THNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_THColumn)
        End Function

        Public Sub SetIMPUESTO_THNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPUESTO_THColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_BONIFICACIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_BONIFICACIONColumn)
        End Function

        Public Sub SetIMPORTE_BONIFICACIONNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_BONIFICACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_DESCUENTONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_DESCUENTOColumn)
        End Function

        Public Sub SetIMPORTE_DESCUENTONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_DESCUENTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_GRAVADONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_GRAVADOColumn)
        End Function

        Public Sub SetIMPORTE_GRAVADONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_GRAVADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_EXENTONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_EXENTOColumn)
        End Function

        Public Sub SetIMPORTE_EXENTONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_EXENTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_NO_GRAVADONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_NO_GRAVADOColumn)
        End Function

        Public Sub SetIMPORTE_NO_GRAVADONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_NO_GRAVADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IVANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IVAColumn)
        End Function

        Public Sub SetIMPORTE_IVANull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IMPUESTOS_INTERNOSNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn)
        End Function

        Public Sub SetIMPORTE_IMPUESTOS_INTERNOSNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IMPUESTO_ICLYGNNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn)
        End Function

        Public Sub SetIMPORTE_IMPUESTO_ICLYGNNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IMPUESTO_THNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTO_THColumn)
        End Function

        Public Sub SetIMPORTE_IMPUESTO_THNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_IMPUESTO_THColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_TOTALColumn)
        End Function

        Public Sub SetIMPORTE_TOTALNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.IMPORTE_TOTALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_IMPUTADONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDAD_IMPUTADOColumn)
        End Function

        Public Sub SetCANTIDAD_IMPUTADONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDAD_IMPUTADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_ANULADONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDAD_ANULADOColumn)
        End Function

        Public Sub SetCANTIDAD_ANULADONull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.CANTIDAD_ANULADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_ACTIVIDADNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.CODIGO_ACTIVIDADColumn)
        End Function

        Public Sub SetCODIGO_ACTIVIDADNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.CODIGO_ACTIVIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_ITEM_STOCKNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_ITEM_STOCKColumn)
        End Function

        Public Sub SetTIPO_ITEM_STOCKNull()
            Me(Me.tableVENTAS_PEDIDOS_ITEMS.TIPO_ITEM_STOCKColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_PEDIDOS_ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_PEDIDOS_ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_PEDIDOS_ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_PEDIDOS_ITEMSRow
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

    Public Delegate Sub VENTAS_PEDIDOS_IMPUESTOSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_PEDIDOS_IMPUESTOSRowChangeEvent)

    Partial Public Class VENTAS_PEDIDOS_IMPUESTOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_PEDIDOS_IMPUESTOSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnTIPO_DETERMINACION As Global.System.Data.DataColumn
        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnTIPO_IMPUESTO As Global.System.Data.DataColumn
        Private columnTIPO_JURISDICCION_IIBB As Global.System.Data.DataColumn
        Private columnJURISDICCION_MUNICIPAL As Global.System.Data.DataColumn
        Private columnPORCENTAJE_IVA As Global.System.Data.DataColumn
        Private columnBASE_IMPONIBLE As Global.System.Data.DataColumn
        Private columnALICUOTA As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_PEDIDOS_IMPUESTOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property TIPO_DETERMINACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_DETERMINACION
            End Get
        End Property

        Public ReadOnly Property CODIGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO
            End Get
        End Property

        Public ReadOnly Property DESCRIPCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION
            End Get
        End Property

        Public ReadOnly Property TIPO_IMPUESTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_IMPUESTO
            End Get
        End Property

        Public ReadOnly Property TIPO_JURISDICCION_IIBBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_JURISDICCION_IIBB
            End Get
        End Property

        Public ReadOnly Property JURISDICCION_MUNICIPALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnJURISDICCION_MUNICIPAL
            End Get
        End Property

        Public ReadOnly Property PORCENTAJE_IVAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPORCENTAJE_IVA
            End Get
        End Property

        Public ReadOnly Property BASE_IMPONIBLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBASE_IMPONIBLE
            End Get
        End Property

        Public ReadOnly Property ALICUOTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnALICUOTA
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_PEDIDOS_IMPUESTOSRow
            Get
                Return CType(Me.Rows(index), VENTAS_PEDIDOS_IMPUESTOSRow)
            End Get
        End Property

        Public Event VENTAS_PEDIDOS_IMPUESTOSRowChanging As VENTAS_PEDIDOS_IMPUESTOSRowChangeEventHandler
        Public Event VENTAS_PEDIDOS_IMPUESTOSRowChanged As VENTAS_PEDIDOS_IMPUESTOSRowChangeEventHandler
        Public Event VENTAS_PEDIDOS_IMPUESTOSRowDeleting As VENTAS_PEDIDOS_IMPUESTOSRowChangeEventHandler
        Public Event VENTAS_PEDIDOS_IMPUESTOSRowDeleted As VENTAS_PEDIDOS_IMPUESTOSRowChangeEventHandler

        Public Overloads Sub AddVENTAS_PEDIDOS_IMPUESTOSRow(ByVal row As VENTAS_PEDIDOS_IMPUESTOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnTIPO_DETERMINACION = MyBase.Columns("TIPO_DETERMINACION")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnTIPO_IMPUESTO = MyBase.Columns("TIPO_IMPUESTO")
            Me.columnTIPO_JURISDICCION_IIBB = MyBase.Columns("TIPO_JURISDICCION_IIBB")
            Me.columnJURISDICCION_MUNICIPAL = MyBase.Columns("JURISDICCION_MUNICIPAL")
            Me.columnPORCENTAJE_IVA = MyBase.Columns("PORCENTAJE_IVA")
            Me.columnBASE_IMPONIBLE = MyBase.Columns("BASE_IMPONIBLE")
            Me.columnALICUOTA = MyBase.Columns("ALICUOTA")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnTIPO_DETERMINACION = New Global.System.Data.DataColumn("TIPO_DETERMINACION", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_DETERMINACION)
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnTIPO_IMPUESTO = New Global.System.Data.DataColumn("TIPO_IMPUESTO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_IMPUESTO)
            Me.columnTIPO_JURISDICCION_IIBB = New Global.System.Data.DataColumn("TIPO_JURISDICCION_IIBB", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_JURISDICCION_IIBB)
            Me.columnJURISDICCION_MUNICIPAL = New Global.System.Data.DataColumn("JURISDICCION_MUNICIPAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnJURISDICCION_MUNICIPAL)
            Me.columnPORCENTAJE_IVA = New Global.System.Data.DataColumn("PORCENTAJE_IVA", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_IVA)
            Me.columnBASE_IMPONIBLE = New Global.System.Data.DataColumn("BASE_IMPONIBLE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBASE_IMPONIBLE)
            Me.columnALICUOTA = New Global.System.Data.DataColumn("ALICUOTA", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALICUOTA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
        End Sub

        Public Function NewVENTAS_PEDIDOS_IMPUESTOSRow() As VENTAS_PEDIDOS_IMPUESTOSRow
            Return CType(Me.NewRow, VENTAS_PEDIDOS_IMPUESTOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_PEDIDOS_IMPUESTOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_PEDIDOS_IMPUESTOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_PEDIDOS_IMPUESTOSRowChanged(Me, New VENTAS_PEDIDOS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_PEDIDOS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_PEDIDOS_IMPUESTOSRowChanging(Me, New VENTAS_PEDIDOS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_PEDIDOS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_PEDIDOS_IMPUESTOSRowDeleted(Me, New VENTAS_PEDIDOS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_PEDIDOS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_PEDIDOS_IMPUESTOSRowDeleting(Me, New VENTAS_PEDIDOS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_PEDIDOS_IMPUESTOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_PEDIDOS_IMPUESTOSRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_PEDIDOS_IMPUESTOS As VENTAS_PEDIDOS_IMPUESTOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_PEDIDOS_IMPUESTOS = CType(Me.Table, VENTAS_PEDIDOS_IMPUESTOSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.RENGLONColumn) = value
            End Set
        End Property

        Public Property TIPO_DETERMINACION() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_DETERMINACIONColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_DETERMINACION' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_DETERMINACIONColumn) = value
            End Set
        End Property

        Public Property CODIGO() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.CODIGOColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property TIPO_IMPUESTO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_IMPUESTOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_IMPUESTO' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_IMPUESTOColumn) = value
            End Set
        End Property

        Public Property TIPO_JURISDICCION_IIBB() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_JURISDICCION_IIBB' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn) = value
            End Set
        End Property

        Public Property JURISDICCION_MUNICIPAL() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.JURISDICCION_MUNICIPALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'JURISDICCION_MUNICIPAL' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.JURISDICCION_MUNICIPALColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_IVA() As Object
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.PORCENTAJE_IVAColumn), Object)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_IVA' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Object)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.PORCENTAJE_IVAColumn) = value
            End Set
        End Property

        Public Property BASE_IMPONIBLE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.BASE_IMPONIBLEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BASE_IMPONIBLE' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.BASE_IMPONIBLEColumn) = value
            End Set
        End Property

        Public Property ALICUOTA() As Single
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.ALICUOTAColumn), Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALICUOTA' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Single)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.ALICUOTAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'VENTAS_PEDIDOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_DETERMINACIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_DETERMINACIONColumn)
        End Function

        Public Sub SetTIPO_DETERMINACIONNull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_DETERMINACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_IMPUESTONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_IMPUESTOColumn)
        End Function

        Public Sub SetTIPO_IMPUESTONull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_IMPUESTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_JURISDICCION_IIBBNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn)
        End Function

        Public Sub SetTIPO_JURISDICCION_IIBBNull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsJURISDICCION_MUNICIPALNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.JURISDICCION_MUNICIPALColumn)
        End Function

        Public Sub SetJURISDICCION_MUNICIPALNull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.JURISDICCION_MUNICIPALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_IVANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.PORCENTAJE_IVAColumn)
        End Function

        Public Sub SetPORCENTAJE_IVANull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.PORCENTAJE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBASE_IMPONIBLENull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.BASE_IMPONIBLEColumn)
        End Function

        Public Sub SetBASE_IMPONIBLENull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.BASE_IMPONIBLEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsALICUOTANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.ALICUOTAColumn)
        End Function

        Public Sub SetALICUOTANull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.ALICUOTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PEDIDOS_IMPUESTOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableVENTAS_PEDIDOS_IMPUESTOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_PEDIDOS_IMPUESTOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_PEDIDOS_IMPUESTOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_PEDIDOS_IMPUESTOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_PEDIDOS_IMPUESTOSRow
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
