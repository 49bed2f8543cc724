Option Strict Off
Option Explicit On

Partial Public Class DataSetVENTAS_FACTURAS
    Inherits Global.System.Data.DataSet

    Private tableVENTAS_FACTURAS_ITEMS As VENTAS_FACTURAS_ITEMSDataTable
    Private tableVENTAS_FACTURAS_IMPUESTOS As VENTAS_FACTURAS_IMPUESTOSDataTable
    Private tableVENTAS_FACTURAS_REMITOS As VENTAS_FACTURAS_REMITOSDataTable
    Private tableVENTAS_FACTURAS_PEDIDOS As VENTAS_FACTURAS_PEDIDOSDataTable
    Private tableVENTAS_FACTURAS_FACTURAS As VENTAS_FACTURAS_FACTURASDataTable
    Private tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSDataTable
    Private tableVENTAS_FACTURAS_ERRORES As VENTAS_FACTURAS_ERRORESDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetVENTAS_FACTURAS"
        Me.tableVENTAS_FACTURAS_ITEMS = New VENTAS_FACTURAS_ITEMSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_FACTURAS_ITEMS)
        Me.tableVENTAS_FACTURAS_IMPUESTOS = New VENTAS_FACTURAS_IMPUESTOSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_FACTURAS_IMPUESTOS)
        Me.tableVENTAS_FACTURAS_REMITOS = New VENTAS_FACTURAS_REMITOSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_FACTURAS_REMITOS)
        Me.tableVENTAS_FACTURAS_PEDIDOS = New VENTAS_FACTURAS_PEDIDOSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_FACTURAS_PEDIDOS)
        Me.tableVENTAS_FACTURAS_FACTURAS = New VENTAS_FACTURAS_FACTURASDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_FACTURAS_FACTURAS)
        Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS = New VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS)
        Me.tableVENTAS_FACTURAS_ERRORES = New VENTAS_FACTURAS_ERRORESDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_FACTURAS_ERRORES)
    End Sub

    Public ReadOnly Property VENTAS_FACTURAS_ITEMS() As VENTAS_FACTURAS_ITEMSDataTable
        Get
            Return Me.tableVENTAS_FACTURAS_ITEMS
        End Get
    End Property

    Public ReadOnly Property VENTAS_FACTURAS_IMPUESTOS() As VENTAS_FACTURAS_IMPUESTOSDataTable
        Get
            Return Me.tableVENTAS_FACTURAS_IMPUESTOS
        End Get
    End Property

    Public ReadOnly Property VENTAS_FACTURAS_REMITOS() As VENTAS_FACTURAS_REMITOSDataTable
        Get
            Return Me.tableVENTAS_FACTURAS_REMITOS
        End Get
    End Property

    Public ReadOnly Property VENTAS_FACTURAS_PEDIDOS() As VENTAS_FACTURAS_PEDIDOSDataTable
        Get
            Return Me.tableVENTAS_FACTURAS_PEDIDOS
        End Get
    End Property

    Public ReadOnly Property VENTAS_FACTURAS_FACTURAS() As VENTAS_FACTURAS_FACTURASDataTable
        Get
            Return Me.tableVENTAS_FACTURAS_FACTURAS
        End Get
    End Property

    Public ReadOnly Property VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS() As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSDataTable
        Get
            Return Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS
        End Get
    End Property

    Public ReadOnly Property VENTAS_FACTURAS_ERRORES() As VENTAS_FACTURAS_ERRORESDataTable
        Get
            Return Me.tableVENTAS_FACTURAS_ERRORES
        End Get
    End Property

    Public Delegate Sub VENTAS_FACTURAS_ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_FACTURAS_ITEMSRowChangeEvent)

    Partial Public Class VENTAS_FACTURAS_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_FACTURAS_ITEMSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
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
        Private columnIMPORTE_IMPUESTO_ICLYGN As Global.System.Data.DataColumn
        Private columnIMPORTE_IMPUESTO_TH As Global.System.Data.DataColumn
        Private columnIMPORTE_BONIFICACION As Global.System.Data.DataColumn
        Private columnIMPORTE_DESCUENTO As Global.System.Data.DataColumn
        Private columnIMPORTE_GRAVADO As Global.System.Data.DataColumn
        Private columnIMPORTE_EXENTO As Global.System.Data.DataColumn
        Private columnIMPORTE_NO_GRAVADO As Global.System.Data.DataColumn
        Private columnIMPORTE_IVA As Global.System.Data.DataColumn
        Private columnIMPORTE_IMPUESTOS_INTERNOS As Global.System.Data.DataColumn
        Private _columnIMPORTE_IMPUESTO_ICLYGN As Global.System.Data.DataColumn
        Private _columnIMPORTE_IMPUESTO_TH As Global.System.Data.DataColumn
        Private columnIMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO As Global.System.Data.DataColumn
        Private columnIMPORTE_TOTAL As Global.System.Data.DataColumn
        Private columnCANTIDAD_REMITIDO As Global.System.Data.DataColumn
        Private columnCANTIDAD_ANULADO As Global.System.Data.DataColumn
        Private columnCODIGO_ACTIVIDAD As Global.System.Data.DataColumn
        Private columnCODIGO_LISTA_PRECIOS As Global.System.Data.DataColumn
        Private columnPRECIO_COMPRA As Global.System.Data.DataColumn
        Private columnFECHA_PRECIO_COMPRA As Global.System.Data.DataColumn
        Private columnBULTO As Global.System.Data.DataColumn
        Private columnNUMERO_LOTE As Global.System.Data.DataColumn
        Private columnTIPO_ITEM_STOCK As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_FACTURAS_ITEMS"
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

        Public ReadOnly Property _IMPORTE_IMPUESTO_ICLYGNColumn() As Global.System.Data.DataColumn
            Get
                Return Me._columnIMPORTE_IMPUESTO_ICLYGN
            End Get
        End Property

        Public ReadOnly Property _IMPORTE_IMPUESTO_THColumn() As Global.System.Data.DataColumn
            Get
                Return Me._columnIMPORTE_IMPUESTO_TH
            End Get
        End Property

        Public ReadOnly Property IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO
            End Get
        End Property

        Public ReadOnly Property IMPORTE_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_TOTAL
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_REMITIDOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_REMITIDO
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

        Public ReadOnly Property CODIGO_LISTA_PRECIOSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_LISTA_PRECIOS
            End Get
        End Property

        Public ReadOnly Property PRECIO_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRECIO_COMPRA
            End Get
        End Property

        Public ReadOnly Property FECHA_PRECIO_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_PRECIO_COMPRA
            End Get
        End Property

        Public ReadOnly Property BULTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBULTO
            End Get
        End Property

        Public ReadOnly Property NUMERO_LOTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_LOTE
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_FACTURAS_ITEMSRow
            Get
                Return CType(Me.Rows(index), VENTAS_FACTURAS_ITEMSRow)
            End Get
        End Property

        Public Event VENTAS_FACTURAS_ITEMSRowChanging As VENTAS_FACTURAS_ITEMSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_ITEMSRowChanged As VENTAS_FACTURAS_ITEMSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_ITEMSRowDeleting As VENTAS_FACTURAS_ITEMSRowChangeEventHandler

    End Class

    Partial Public Class VENTAS_FACTURAS_ITEMSRow

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_FACTURAS_ITEMS = CType(Me.Table, VENTAS_FACTURAS_ITEMSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_ITEMS.RENGLONColumn) = value
            End Set
        End Property

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'VENTAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_FACTURAS_ITEMS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'VENTAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_FACTURAS_ITEMS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property TIPO_UNIDAD_MEDIDA() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.TIPO_UNIDAD_MEDIDAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_UNIDAD_MEDIDA' in table 'VENTAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_ITEMS.TIPO_UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property TIPO_ITEM_STOCK() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.TIPO_ITEM_STOCKColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ITEM_STOCK' in table 'VENTAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_FACTURAS_ITEMS.TIPO_ITEM_STOCKColumn) = value
            End Set
        End Property

        Public Function IsFECHA_PRECIO_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_ITEMS.FECHA_PRECIO_COMPRAColumn)
        End Function

    End Class

    Public Class VENTAS_FACTURAS_ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_FACTURAS_ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_FACTURAS_ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_FACTURAS_ITEMSRow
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

    Public Delegate Sub VENTAS_FACTURAS_IMPUESTOSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_FACTURAS_IMPUESTOSRowChangeEvent)

    Partial Public Class VENTAS_FACTURAS_IMPUESTOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_FACTURAS_IMPUESTOSRow)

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
        Private columnCODIGO_REGIMEN As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_FACTURAS_IMPUESTOS"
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

        Public ReadOnly Property CODIGO_REGIMENColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_REGIMEN
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_FACTURAS_IMPUESTOSRow
            Get
                Return CType(Me.Rows(index), VENTAS_FACTURAS_IMPUESTOSRow)
            End Get
        End Property

        Public Event VENTAS_FACTURAS_IMPUESTOSRowChanging As VENTAS_FACTURAS_IMPUESTOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_IMPUESTOSRowChanged As VENTAS_FACTURAS_IMPUESTOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_IMPUESTOSRowDeleting As VENTAS_FACTURAS_IMPUESTOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_IMPUESTOSRowDeleted As VENTAS_FACTURAS_IMPUESTOSRowChangeEventHandler

        Public Overloads Sub AddVENTAS_FACTURAS_IMPUESTOSRow(ByVal row As VENTAS_FACTURAS_IMPUESTOSRow)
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
            Me.columnCODIGO_REGIMEN = MyBase.Columns("CODIGO_REGIMEN")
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
            Me.columnPORCENTAJE_IVA = New Global.System.Data.DataColumn("PORCENTAJE_IVA", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_IVA)
            Me.columnBASE_IMPONIBLE = New Global.System.Data.DataColumn("BASE_IMPONIBLE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBASE_IMPONIBLE)
            Me.columnALICUOTA = New Global.System.Data.DataColumn("ALICUOTA", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALICUOTA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnCODIGO_REGIMEN = New Global.System.Data.DataColumn("CODIGO_REGIMEN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_REGIMEN)
        End Sub

        Public Function NewVENTAS_FACTURAS_IMPUESTOSRow() As VENTAS_FACTURAS_IMPUESTOSRow
            Return CType(Me.NewRow, VENTAS_FACTURAS_IMPUESTOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_FACTURAS_IMPUESTOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_FACTURAS_IMPUESTOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_FACTURAS_IMPUESTOSRowChanged(Me, New VENTAS_FACTURAS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_FACTURAS_IMPUESTOSRowChanging(Me, New VENTAS_FACTURAS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_FACTURAS_IMPUESTOSRowDeleted(Me, New VENTAS_FACTURAS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_FACTURAS_IMPUESTOSRowDeleting(Me, New VENTAS_FACTURAS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_IMPUESTOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_FACTURAS_IMPUESTOSRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_FACTURAS_IMPUESTOS As VENTAS_FACTURAS_IMPUESTOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_FACTURAS_IMPUESTOS = CType(Me.Table, VENTAS_FACTURAS_IMPUESTOSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.RENGLONColumn) = value
            End Set
        End Property

        Public Property TIPO_DETERMINACION() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_DETERMINACIONColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_DETERMINACION' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_DETERMINACIONColumn) = value
            End Set
        End Property

        Public Property CODIGO() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.CODIGOColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property TIPO_IMPUESTO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_IMPUESTO' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTOColumn) = value
            End Set
        End Property

        Public Property TIPO_JURISDICCION_IIBB() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_JURISDICCION_IIBB' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn) = value
            End Set
        End Property

        Public Property JURISDICCION_MUNICIPAL() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.JURISDICCION_MUNICIPALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'JURISDICCION_MUNICIPAL' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.JURISDICCION_MUNICIPALColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_IVA() As Single
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.PORCENTAJE_IVAColumn), Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_IVA' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Single)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.PORCENTAJE_IVAColumn) = value
            End Set
        End Property

        Public Property BASE_IMPONIBLE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.BASE_IMPONIBLEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BASE_IMPONIBLE' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.BASE_IMPONIBLEColumn) = value
            End Set
        End Property

        Public Property ALICUOTA() As Single
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.ALICUOTAColumn), Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALICUOTA' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Single)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.ALICUOTAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property CODIGO_REGIMEN() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.CODIGO_REGIMENColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_REGIMEN' in table 'VENTAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.CODIGO_REGIMENColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_DETERMINACIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_DETERMINACIONColumn)
        End Function

        Public Sub SetTIPO_DETERMINACIONNull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_DETERMINACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_IMPUESTONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTOColumn)
        End Function

        Public Sub SetTIPO_IMPUESTONull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_JURISDICCION_IIBBNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn)
        End Function

        Public Sub SetTIPO_JURISDICCION_IIBBNull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsJURISDICCION_MUNICIPALNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.JURISDICCION_MUNICIPALColumn)
        End Function

        Public Sub SetJURISDICCION_MUNICIPALNull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.JURISDICCION_MUNICIPALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_IVANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.PORCENTAJE_IVAColumn)
        End Function

        Public Sub SetPORCENTAJE_IVANull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.PORCENTAJE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBASE_IMPONIBLENull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.BASE_IMPONIBLEColumn)
        End Function

        Public Sub SetBASE_IMPONIBLENull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.BASE_IMPONIBLEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsALICUOTANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.ALICUOTAColumn)
        End Function

        Public Sub SetALICUOTANull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.ALICUOTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_REGIMENNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_IMPUESTOS.CODIGO_REGIMENColumn)
        End Function

        Public Sub SetCODIGO_REGIMENNull()
            Me(Me.tableVENTAS_FACTURAS_IMPUESTOS.CODIGO_REGIMENColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_FACTURAS_IMPUESTOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_FACTURAS_IMPUESTOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_FACTURAS_IMPUESTOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_FACTURAS_IMPUESTOSRow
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

    Public Delegate Sub VENTAS_FACTURAS_REMITOSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_FACTURAS_REMITOSRowChangeEvent)

    Partial Public Class VENTAS_FACTURAS_REMITOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_FACTURAS_REMITOSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnNUMERO_LOCAL_REMITO As Global.System.Data.DataColumn
        Private columnREGISTRO_REMITO As Global.System.Data.DataColumn
        Private columnRENGLON_REMITO As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_FACTURAS_REMITOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property NUMERO_LOCAL_REMITOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_LOCAL_REMITO
            End Get
        End Property

        Public ReadOnly Property REGISTRO_REMITOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_REMITO
            End Get
        End Property

        Public ReadOnly Property RENGLON_REMITOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_REMITO
            End Get
        End Property

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_FACTURAS_REMITOSRow
            Get
                Return CType(Me.Rows(index), VENTAS_FACTURAS_REMITOSRow)
            End Get
        End Property

        Public Event VENTAS_FACTURAS_REMITOSRowChanging As VENTAS_FACTURAS_REMITOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_REMITOSRowChanged As VENTAS_FACTURAS_REMITOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_REMITOSRowDeleting As VENTAS_FACTURAS_REMITOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_REMITOSRowDeleted As VENTAS_FACTURAS_REMITOSRowChangeEventHandler

        Public Overloads Sub AddVENTAS_FACTURAS_REMITOSRow(ByVal row As VENTAS_FACTURAS_REMITOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnNUMERO_LOCAL_REMITO = MyBase.Columns("NUMERO_LOCAL_REMITO")
            Me.columnREGISTRO_REMITO = MyBase.Columns("REGISTRO_REMITO")
            Me.columnRENGLON_REMITO = MyBase.Columns("RENGLON_REMITO")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnNUMERO_LOCAL_REMITO = New Global.System.Data.DataColumn("NUMERO_LOCAL_REMITO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOCAL_REMITO)
            Me.columnREGISTRO_REMITO = New Global.System.Data.DataColumn("REGISTRO_REMITO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_REMITO)
            Me.columnRENGLON_REMITO = New Global.System.Data.DataColumn("RENGLON_REMITO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_REMITO)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
        End Sub

        Public Function NewVENTAS_FACTURAS_REMITOSRow() As VENTAS_FACTURAS_REMITOSRow
            Return CType(Me.NewRow, VENTAS_FACTURAS_REMITOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_FACTURAS_REMITOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_FACTURAS_REMITOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_FACTURAS_REMITOSRowChanged(Me, New VENTAS_FACTURAS_REMITOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_REMITOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_FACTURAS_REMITOSRowChanging(Me, New VENTAS_FACTURAS_REMITOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_REMITOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_FACTURAS_REMITOSRowDeleted(Me, New VENTAS_FACTURAS_REMITOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_REMITOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_FACTURAS_REMITOSRowDeleting(Me, New VENTAS_FACTURAS_REMITOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_REMITOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_FACTURAS_REMITOSRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_FACTURAS_REMITOS As VENTAS_FACTURAS_REMITOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_FACTURAS_REMITOS = CType(Me.Table, VENTAS_FACTURAS_REMITOSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_REMITOS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_FACTURAS_REMITOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_REMITOS.RENGLONColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOCAL_REMITO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOCAL_REMITO' in table 'VENTAS_FACTURAS_REMITOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITOColumn) = value
            End Set
        End Property

        Public Property REGISTRO_REMITO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_REMITOS.REGISTRO_REMITOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_REMITO' in table 'VENTAS_FACTURAS_REMITOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableVENTAS_FACTURAS_REMITOS.REGISTRO_REMITOColumn) = value
            End Set
        End Property

        Public Property RENGLON_REMITO() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_REMITOS.RENGLON_REMITOColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_REMITO' in table 'VENTAS_FACTURAS_REMITOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_REMITOS.RENGLON_REMITOColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_REMITOS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'VENTAS_FACTURAS_REMITOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_FACTURAS_REMITOS.CANTIDADColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_REMITOS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_FACTURAS_REMITOS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOCAL_REMITONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITOColumn)
        End Function

        Public Sub SetNUMERO_LOCAL_REMITONull()
            Me(Me.tableVENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_REMITONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_REMITOS.REGISTRO_REMITOColumn)
        End Function

        Public Sub SetREGISTRO_REMITONull()
            Me(Me.tableVENTAS_FACTURAS_REMITOS.REGISTRO_REMITOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_REMITONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_REMITOS.RENGLON_REMITOColumn)
        End Function

        Public Sub SetRENGLON_REMITONull()
            Me(Me.tableVENTAS_FACTURAS_REMITOS.RENGLON_REMITOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_REMITOS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableVENTAS_FACTURAS_REMITOS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_FACTURAS_REMITOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_FACTURAS_REMITOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_FACTURAS_REMITOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_FACTURAS_REMITOSRow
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

    Public Delegate Sub VENTAS_FACTURAS_PEDIDOSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_FACTURAS_PEDIDOSRowChangeEvent)

    Partial Public Class VENTAS_FACTURAS_PEDIDOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_FACTURAS_PEDIDOSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnNUMERO_LOCAL_PEDIDO As Global.System.Data.DataColumn
        Private columnREGISTRO_PEDIDO As Global.System.Data.DataColumn
        Private columnRENGLON_PEDIDO As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_FACTURAS_PEDIDOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property NUMERO_LOCAL_PEDIDOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_LOCAL_PEDIDO
            End Get
        End Property

        Public ReadOnly Property REGISTRO_PEDIDOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_PEDIDO
            End Get
        End Property

        Public ReadOnly Property RENGLON_PEDIDOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_PEDIDO
            End Get
        End Property

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_FACTURAS_PEDIDOSRow
            Get
                Return CType(Me.Rows(index), VENTAS_FACTURAS_PEDIDOSRow)
            End Get
        End Property

        Public Event VENTAS_FACTURAS_PEDIDOSRowChanging As VENTAS_FACTURAS_PEDIDOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_PEDIDOSRowChanged As VENTAS_FACTURAS_PEDIDOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_PEDIDOSRowDeleting As VENTAS_FACTURAS_PEDIDOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_PEDIDOSRowDeleted As VENTAS_FACTURAS_PEDIDOSRowChangeEventHandler

        Public Overloads Sub AddVENTAS_FACTURAS_PEDIDOSRow(ByVal row As VENTAS_FACTURAS_PEDIDOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnNUMERO_LOCAL_PEDIDO = MyBase.Columns("NUMERO_LOCAL_PEDIDO")
            Me.columnREGISTRO_PEDIDO = MyBase.Columns("REGISTRO_PEDIDO")
            Me.columnRENGLON_PEDIDO = MyBase.Columns("RENGLON_PEDIDO")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnNUMERO_LOCAL_PEDIDO = New Global.System.Data.DataColumn("NUMERO_LOCAL_PEDIDO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOCAL_PEDIDO)
            Me.columnREGISTRO_PEDIDO = New Global.System.Data.DataColumn("REGISTRO_PEDIDO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_PEDIDO)
            Me.columnRENGLON_PEDIDO = New Global.System.Data.DataColumn("RENGLON_PEDIDO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_PEDIDO)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
        End Sub

        Public Function NewVENTAS_FACTURAS_PEDIDOSRow() As VENTAS_FACTURAS_PEDIDOSRow
            Return CType(Me.NewRow, VENTAS_FACTURAS_PEDIDOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_FACTURAS_PEDIDOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_FACTURAS_PEDIDOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_FACTURAS_PEDIDOSRowChanged(Me, New VENTAS_FACTURAS_PEDIDOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_PEDIDOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_FACTURAS_PEDIDOSRowChanging(Me, New VENTAS_FACTURAS_PEDIDOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_PEDIDOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_FACTURAS_PEDIDOSRowDeleted(Me, New VENTAS_FACTURAS_PEDIDOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_PEDIDOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_FACTURAS_PEDIDOSRowDeleting(Me, New VENTAS_FACTURAS_PEDIDOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_PEDIDOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_FACTURAS_PEDIDOSRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_FACTURAS_PEDIDOS As VENTAS_FACTURAS_PEDIDOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_FACTURAS_PEDIDOS = CType(Me.Table, VENTAS_FACTURAS_PEDIDOSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_PEDIDOS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_FACTURAS_PEDIDOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_PEDIDOS.RENGLONColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOCAL_PEDIDO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_PEDIDOS.NUMERO_LOCAL_PEDIDOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOCAL_PEDIDO' in table 'VENTAS_FACTURAS_PEDIDOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_FACTURAS_PEDIDOS.NUMERO_LOCAL_PEDIDOColumn) = value
            End Set
        End Property

        Public Property REGISTRO_PEDIDO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_PEDIDO' in table 'VENTAS_FACTURAS_PEDIDOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableVENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDOColumn) = value
            End Set
        End Property

        Public Property RENGLON_PEDIDO() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_PEDIDOS.RENGLON_PEDIDOColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_PEDIDO' in table 'VENTAS_FACTURAS_PEDIDOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_PEDIDOS.RENGLON_PEDIDOColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_PEDIDOS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'VENTAS_FACTURAS_PEDIDOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_FACTURAS_PEDIDOS.CANTIDADColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_PEDIDOS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_FACTURAS_PEDIDOS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOCAL_PEDIDONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_PEDIDOS.NUMERO_LOCAL_PEDIDOColumn)
        End Function

        Public Sub SetNUMERO_LOCAL_PEDIDONull()
            Me(Me.tableVENTAS_FACTURAS_PEDIDOS.NUMERO_LOCAL_PEDIDOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_PEDIDONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDOColumn)
        End Function

        Public Sub SetREGISTRO_PEDIDONull()
            Me(Me.tableVENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_PEDIDONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_PEDIDOS.RENGLON_PEDIDOColumn)
        End Function

        Public Sub SetRENGLON_PEDIDONull()
            Me(Me.tableVENTAS_FACTURAS_PEDIDOS.RENGLON_PEDIDOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_PEDIDOS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableVENTAS_FACTURAS_PEDIDOS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_FACTURAS_PEDIDOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_FACTURAS_PEDIDOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_FACTURAS_PEDIDOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_FACTURAS_PEDIDOSRow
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

    Public Delegate Sub VENTAS_FACTURAS_FACTURASRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_FACTURAS_FACTURASRowChangeEvent)

    Partial Public Class VENTAS_FACTURAS_FACTURASDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_FACTURAS_FACTURASRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnNUMERO_LOCAL_FACTURA As Global.System.Data.DataColumn
        Private columnREGISTRO_FACTURA As Global.System.Data.DataColumn
        Private columnRENGLON_FACTURA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_FACTURAS_FACTURAS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property NUMERO_LOCAL_FACTURAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_LOCAL_FACTURA
            End Get
        End Property

        Public ReadOnly Property REGISTRO_FACTURAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_FACTURA
            End Get
        End Property

        Public ReadOnly Property RENGLON_FACTURAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_FACTURA
            End Get
        End Property

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_FACTURAS_FACTURASRow
            Get
                Return CType(Me.Rows(index), VENTAS_FACTURAS_FACTURASRow)
            End Get
        End Property

        Public Event VENTAS_FACTURAS_FACTURASRowChanging As VENTAS_FACTURAS_FACTURASRowChangeEventHandler
        Public Event VENTAS_FACTURAS_FACTURASRowChanged As VENTAS_FACTURAS_FACTURASRowChangeEventHandler
        Public Event VENTAS_FACTURAS_FACTURASRowDeleting As VENTAS_FACTURAS_FACTURASRowChangeEventHandler
        Public Event VENTAS_FACTURAS_FACTURASRowDeleted As VENTAS_FACTURAS_FACTURASRowChangeEventHandler

        Public Overloads Sub AddVENTAS_FACTURAS_FACTURASRow(ByVal row As VENTAS_FACTURAS_FACTURASRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnNUMERO_LOCAL_FACTURA = MyBase.Columns("NUMERO_LOCAL_FACTURA")
            Me.columnREGISTRO_FACTURA = MyBase.Columns("REGISTRO_FACTURA")
            Me.columnRENGLON_FACTURA = MyBase.Columns("RENGLON_FACTURA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnNUMERO_LOCAL_FACTURA = New Global.System.Data.DataColumn("NUMERO_LOCAL_FACTURA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOCAL_FACTURA)
            Me.columnREGISTRO_FACTURA = New Global.System.Data.DataColumn("REGISTRO_FACTURA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_FACTURA)
            Me.columnRENGLON_FACTURA = New Global.System.Data.DataColumn("RENGLON_FACTURA", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_FACTURA)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
        End Sub

        Public Function NewVENTAS_FACTURAS_FACTURASRow() As VENTAS_FACTURAS_FACTURASRow
            Return CType(Me.NewRow, VENTAS_FACTURAS_FACTURASRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_FACTURAS_FACTURASRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_FACTURAS_FACTURASRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_FACTURAS_FACTURASRowChanged(Me, New VENTAS_FACTURAS_FACTURASRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_FACTURAS_FACTURASRowChanging(Me, New VENTAS_FACTURAS_FACTURASRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_FACTURAS_FACTURASRowDeleted(Me, New VENTAS_FACTURAS_FACTURASRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_FACTURAS_FACTURASRowDeleting(Me, New VENTAS_FACTURAS_FACTURASRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_FACTURASRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_FACTURAS_FACTURASRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_FACTURAS_FACTURAS As VENTAS_FACTURAS_FACTURASDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_FACTURAS_FACTURAS = CType(Me.Table, VENTAS_FACTURAS_FACTURASDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_FACTURAS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_FACTURAS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_FACTURAS.RENGLONColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOCAL_FACTURA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_FACTURAS.NUMERO_LOCAL_FACTURAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOCAL_FACTURA' in table 'VENTAS_FACTURAS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_FACTURAS_FACTURAS.NUMERO_LOCAL_FACTURAColumn) = value
            End Set
        End Property

        Public Property REGISTRO_FACTURA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_FACTURAS.REGISTRO_FACTURAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_FACTURA' in table 'VENTAS_FACTURAS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableVENTAS_FACTURAS_FACTURAS.REGISTRO_FACTURAColumn) = value
            End Set
        End Property

        Public Property RENGLON_FACTURA() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_FACTURAS.RENGLON_FACTURAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_FACTURA' in table 'VENTAS_FACTURAS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_FACTURAS.RENGLON_FACTURAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_FACTURAS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'VENTAS_FACTURAS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_FACTURAS_FACTURAS.CANTIDADColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_FACTURAS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_FACTURAS_FACTURAS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOCAL_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_FACTURAS.NUMERO_LOCAL_FACTURAColumn)
        End Function

        Public Sub SetNUMERO_LOCAL_FACTURANull()
            Me(Me.tableVENTAS_FACTURAS_FACTURAS.NUMERO_LOCAL_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_FACTURAS.REGISTRO_FACTURAColumn)
        End Function

        Public Sub SetREGISTRO_FACTURANull()
            Me(Me.tableVENTAS_FACTURAS_FACTURAS.REGISTRO_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_FACTURAS.RENGLON_FACTURAColumn)
        End Function

        Public Sub SetRENGLON_FACTURANull()
            Me(Me.tableVENTAS_FACTURAS_FACTURAS.RENGLON_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_FACTURAS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableVENTAS_FACTURAS_FACTURAS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_FACTURAS_FACTURASRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_FACTURAS_FACTURASRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_FACTURAS_FACTURASRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_FACTURAS_FACTURASRow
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

    Public Delegate Sub VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEvent)

    Partial Public Class VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow)

        Private columnTIPO As Global.System.Data.DataColumn
        Private columnNUMERO1 As Global.System.Data.DataColumn
        Private columnNUMERO2 As Global.System.Data.DataColumn
        Private columnCUIT As Global.System.Data.DataColumn
        Private columnFECHA As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property TIPOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO
            End Get
        End Property

        Public ReadOnly Property NUMERO1Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO1
            End Get
        End Property

        Public ReadOnly Property NUMERO2Column() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO2
            End Get
        End Property

        Public ReadOnly Property CUITColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCUIT
            End Get
        End Property

        Public ReadOnly Property FECHAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow
            Get
                Return CType(Me.Rows(index), VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow)
            End Get
        End Property

        Public Event VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChanging As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChanged As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowDeleting As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEventHandler
        Public Event VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowDeleted As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEventHandler

        Public Overloads Sub AddVENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow(ByVal row As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnTIPO = MyBase.Columns("TIPO")
            Me.columnNUMERO1 = MyBase.Columns("NUMERO1")
            Me.columnNUMERO2 = MyBase.Columns("NUMERO2")
            Me.columnCUIT = MyBase.Columns("CUIT")
            Me.columnFECHA = MyBase.Columns("FECHA")
        End Sub

        Private Sub InitClass()
            Me.columnTIPO = New Global.System.Data.DataColumn("TIPO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO)
            Me.columnNUMERO1 = New Global.System.Data.DataColumn("NUMERO1", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO1)
            Me.columnNUMERO2 = New Global.System.Data.DataColumn("NUMERO2", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO2)
            Me.columnCUIT = New Global.System.Data.DataColumn("CUIT", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCUIT)
            Me.columnFECHA = New Global.System.Data.DataColumn("FECHA", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA)
        End Sub

        Public Function NewVENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow() As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow
            Return CType(Me.NewRow, VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChanged(Me, New VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChanging(Me, New VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowDeleted(Me, New VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowDeleting(Me, New VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS = CType(Me.Table, VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSDataTable)
        End Sub

        Public Property TIPO() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.TIPOColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO' in table 'VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.TIPOColumn) = value
            End Set
        End Property

        Public Property NUMERO1() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO1Column), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO1' in table 'VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO1Column) = value
            End Set
        End Property

        Public Property NUMERO2() As Integer
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO2Column), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO2' in table 'VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO2Column) = value
            End Set
        End Property

        Public Property CUIT() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.CUITColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CUIT' in table 'VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.CUITColumn) = value
            End Set
        End Property

        Public Property FECHA() As Date
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.FECHAColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA' in table 'VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.FECHAColumn) = value
            End Set
        End Property

        Public Function IsTIPONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.TIPOColumn)
        End Function

        Public Sub SetTIPONull()
            Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.TIPOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO1Null() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO1Column)
        End Function

        Public Sub SetNUMERO1Null()
            Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO1Column) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO2Null() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO2Column)
        End Function

        Public Sub SetNUMERO2Null()
            Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO2Column) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCUITNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.CUITColumn)
        End Function

        Public Sub SetCUITNull()
            Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.CUITColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.FECHAColumn)
        End Function

        Public Sub SetFECHANull()
            Me(Me.tableVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.FECHAColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow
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

    Public Delegate Sub VENTAS_FACTURAS_ERRORESRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_FACTURAS_ERRORESRowChangeEvent)

    Partial Public Class VENTAS_FACTURAS_ERRORESDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_FACTURAS_ERRORESRow)

        Private columnTIPO As Global.System.Data.DataColumn
        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_FACTURAS_ERRORES"
            Me.InitClass()
        End Sub

        Public ReadOnly Property TIPOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO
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

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_FACTURAS_ERRORESRow
            Get
                Return CType(Me.Rows(index), VENTAS_FACTURAS_ERRORESRow)
            End Get
        End Property

        Public Event VENTAS_FACTURAS_ERRORESRowChanging As VENTAS_FACTURAS_ERRORESRowChangeEventHandler
        Public Event VENTAS_FACTURAS_ERRORESRowChanged As VENTAS_FACTURAS_ERRORESRowChangeEventHandler
        Public Event VENTAS_FACTURAS_ERRORESRowDeleting As VENTAS_FACTURAS_ERRORESRowChangeEventHandler
        Public Event VENTAS_FACTURAS_ERRORESRowDeleted As VENTAS_FACTURAS_ERRORESRowChangeEventHandler

        Public Overloads Sub AddVENTAS_FACTURAS_ERRORESRow(ByVal row As VENTAS_FACTURAS_ERRORESRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnTIPO = MyBase.Columns("TIPO")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
        End Sub

        Private Sub InitClass()
            Me.columnTIPO = New Global.System.Data.DataColumn("TIPO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO)
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
        End Sub

        Public Function NewVENTAS_FACTURAS_ERRORESRow() As VENTAS_FACTURAS_ERRORESRow
            Return CType(Me.NewRow, VENTAS_FACTURAS_ERRORESRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_FACTURAS_ERRORESRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_FACTURAS_ERRORESRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_FACTURAS_ERRORESRowChanged(Me, New VENTAS_FACTURAS_ERRORESRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_ERRORESRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_FACTURAS_ERRORESRowChanging(Me, New VENTAS_FACTURAS_ERRORESRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_ERRORESRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_FACTURAS_ERRORESRowDeleted(Me, New VENTAS_FACTURAS_ERRORESRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_ERRORESRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_FACTURAS_ERRORESRowDeleting(Me, New VENTAS_FACTURAS_ERRORESRowChangeEvent(CType(e.Row, VENTAS_FACTURAS_ERRORESRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_FACTURAS_ERRORESRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_FACTURAS_ERRORES As VENTAS_FACTURAS_ERRORESDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_FACTURAS_ERRORES = CType(Me.Table, VENTAS_FACTURAS_ERRORESDataTable)
        End Sub

        Public Property TIPO() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ERRORES.TIPOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO' in table 'VENTAS_FACTURAS_ERRORES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_FACTURAS_ERRORES.TIPOColumn) = value
            End Set
        End Property

        Public Property CODIGO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ERRORES.CODIGOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'VENTAS_FACTURAS_ERRORES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableVENTAS_FACTURAS_ERRORES.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ERRORES.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'VENTAS_FACTURAS_ERRORES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_FACTURAS_ERRORES.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Function IsTIPONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_ERRORES.TIPOColumn)
        End Function

        Public Sub SetTIPONull()
            Me(Me.tableVENTAS_FACTURAS_ERRORES.TIPOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_ERRORES.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableVENTAS_FACTURAS_ERRORES.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_FACTURAS_ERRORES.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableVENTAS_FACTURAS_ERRORES.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_FACTURAS_ERRORESRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_FACTURAS_ERRORESRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_FACTURAS_ERRORESRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_FACTURAS_ERRORESRow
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
