Option Strict Off
Option Explicit On

Partial Public Class DataSetVENTAS_PRESUPUESTOS
    Inherits Global.System.Data.DataSet

    Private tableVENTAS_PRESUPUESTOS_ITEMS As VENTAS_PRESUPUESTOS_ITEMSDataTable
    Private tableVENTAS_PRESUPUESTOS_IMPUESTOS As VENTAS_PRESUPUESTOS_IMPUESTOSDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetVENTAS_PRESUPUESTOS"
        Me.tableVENTAS_PRESUPUESTOS_ITEMS = New VENTAS_PRESUPUESTOS_ITEMSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_PRESUPUESTOS_ITEMS)
        Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS = New VENTAS_PRESUPUESTOS_IMPUESTOSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS)
    End Sub

    Public ReadOnly Property VENTAS_PRESUPUESTOS_ITEMS() As VENTAS_PRESUPUESTOS_ITEMSDataTable
        Get
            Return Me.tableVENTAS_PRESUPUESTOS_ITEMS
        End Get
    End Property

    Public ReadOnly Property VENTAS_PRESUPUESTOS_IMPUESTOS() As VENTAS_PRESUPUESTOS_IMPUESTOSDataTable
        Get
            Return Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS
        End Get
    End Property

    Public Delegate Sub VENTAS_PRESUPUESTOS_ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_PRESUPUESTOS_ITEMSRowChangeEvent)

    Partial Public Class VENTAS_PRESUPUESTOS_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_PRESUPUESTOS_ITEMSRow)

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
        Private columnIMPORTE_TOTAL As Global.System.Data.DataColumn
        Private columnCODIGO_ACTIVIDAD As Global.System.Data.DataColumn
        Private columnTIPO_ITEM_STOCK As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_PRESUPUESTOS_ITEMS"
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

        Public ReadOnly Property IMPORTE_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_TOTAL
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_PRESUPUESTOS_ITEMSRow
            Get
                Return CType(Me.Rows(index), VENTAS_PRESUPUESTOS_ITEMSRow)
            End Get
        End Property

        Public Event VENTAS_PRESUPUESTOS_ITEMSRowChanging As VENTAS_PRESUPUESTOS_ITEMSRowChangeEventHandler
        Public Event VENTAS_PRESUPUESTOS_ITEMSRowChanged As VENTAS_PRESUPUESTOS_ITEMSRowChangeEventHandler
        Public Event VENTAS_PRESUPUESTOS_ITEMSRowDeleting As VENTAS_PRESUPUESTOS_ITEMSRowChangeEventHandler
        Public Event VENTAS_PRESUPUESTOS_ITEMSRowDeleted As VENTAS_PRESUPUESTOS_ITEMSRowChangeEventHandler

        Public Overloads Sub AddVENTAS_PRESUPUESTOS_ITEMSRow(ByVal row As VENTAS_PRESUPUESTOS_ITEMSRow)
            Me.Rows.Add(row)
        End Sub

    End Class

    Partial Public Class VENTAS_PRESUPUESTOS_ITEMSRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_PRESUPUESTOS_ITEMS As VENTAS_PRESUPUESTOS_ITEMSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_PRESUPUESTOS_ITEMS = CType(Me.Table, VENTAS_PRESUPUESTOS_ITEMSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.RENGLONColumn) = value
            End Set
        End Property

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property TIPO_UNIDAD_MEDIDA() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_UNIDAD_MEDIDA' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CANTIDADColumn) = value
            End Set
        End Property

        Public Property PRECIO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIOColumn) = value
            End Set
        End Property

        Public Property PRECIO_NETO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIO_NETOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO_NETO' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIO_NETOColumn) = value
            End Set
        End Property

        Public Property PRECIO_TABLA_ITEMS() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIO_TABLA_ITEMSColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO_TABLA_ITEMS' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIO_TABLA_ITEMSColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_BONIFICACION() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_BONIFICACIONColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_BONIFICACION' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_BONIFICACIONColumn) = value
            End Set
        End Property

        Public Property TIPO_PORCENTAJE_IVA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_PORCENTAJE_IVAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_PORCENTAJE_IVA' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_PORCENTAJE_IVAColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_IVA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IVAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_IVA' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IVAColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_IMPUESTO_INTERNO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_IMPUESTO_INTERNO' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn) = value
            End Set
        End Property

        Public Property IMPUESTO_INTERNO_FIJO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPUESTO_INTERNO_FIJOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPUESTO_INTERNO_FIJO' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPUESTO_INTERNO_FIJOColumn) = value
            End Set
        End Property

        Public Property IMPUESTO_ICLYGN() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPUESTO_ICLYGN' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn) = value
            End Set
        End Property

        Public Property IMPUESTO_TH() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_THColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPUESTO_TH' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_THColumn) = value
            End Set
        End Property

        Public Property IMPORTE_BONIFICACION() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_BONIFICACIONColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_BONIFICACION' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_BONIFICACIONColumn) = value
            End Set
        End Property

        Public Property IMPORTE_DESCUENTO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_DESCUENTOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_DESCUENTO' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_DESCUENTOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_GRAVADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_GRAVADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_GRAVADO' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_GRAVADOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_EXENTO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_EXENTOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_EXENTO' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_EXENTOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_NO_GRAVADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_NO_GRAVADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_NO_GRAVADO' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_NO_GRAVADOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IVA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IVAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IVA' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IVAColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IMPUESTOS_INTERNOS() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IMPUESTOS_INTERNOS' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IMPUESTO_ICLYGN() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS._IMPORTE_IMPUESTO_ICLYGNColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IMPUESTO_ICLYGN' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS._IMPORTE_IMPUESTO_ICLYGNColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IMPUESTO_TH() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS._IMPORTE_IMPUESTO_THColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IMPUESTO_TH' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS._IMPORTE_IMPUESTO_THColumn) = value
            End Set
        End Property

        Public Property IMPORTE_TOTAL() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_TOTALColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_TOTAL' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_TOTALColumn) = value
            End Set
        End Property

        Public Property CODIGO_ACTIVIDAD() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CODIGO_ACTIVIDADColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_ACTIVIDAD' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CODIGO_ACTIVIDADColumn) = value
            End Set
        End Property

        Public Property TIPO_ITEM_STOCK() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_ITEM_STOCKColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ITEM_STOCK' in table 'VENTAS_PRESUPUESTOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_ITEM_STOCKColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_UNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetTIPO_UNIDAD_MEDIDANull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIOColumn)
        End Function

        Public Sub SetPRECIONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIO_NETONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIO_NETOColumn)
        End Function

        Public Sub SetPRECIO_NETONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIO_NETOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIO_TABLA_ITEMSNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIO_TABLA_ITEMSColumn)
        End Function

        Public Sub SetPRECIO_TABLA_ITEMSNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PRECIO_TABLA_ITEMSColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_BONIFICACIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_BONIFICACIONColumn)
        End Function

        Public Sub SetPORCENTAJE_BONIFICACIONNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_BONIFICACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_PORCENTAJE_IVANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_PORCENTAJE_IVAColumn)
        End Function

        Public Sub SetTIPO_PORCENTAJE_IVANull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_PORCENTAJE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_IVANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IVAColumn)
        End Function

        Public Sub SetPORCENTAJE_IVANull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_IMPUESTO_INTERNONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn)
        End Function

        Public Sub SetPORCENTAJE_IMPUESTO_INTERNONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPUESTO_INTERNO_FIJONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPUESTO_INTERNO_FIJOColumn)
        End Function

        Public Sub SetIMPUESTO_INTERNO_FIJONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPUESTO_INTERNO_FIJOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPUESTO_ICLYGNNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn)
        End Function

        Public Sub SetIMPUESTO_ICLYGNNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPUESTO_THNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_THColumn)
        End Function

        Public Sub SetIMPUESTO_THNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_THColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_BONIFICACIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_BONIFICACIONColumn)
        End Function

        Public Sub SetIMPORTE_BONIFICACIONNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_BONIFICACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_DESCUENTONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_DESCUENTOColumn)
        End Function

        Public Sub SetIMPORTE_DESCUENTONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_DESCUENTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_GRAVADONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_GRAVADOColumn)
        End Function

        Public Sub SetIMPORTE_GRAVADONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_GRAVADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_EXENTONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_EXENTOColumn)
        End Function

        Public Sub SetIMPORTE_EXENTONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_EXENTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_NO_GRAVADONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_NO_GRAVADOColumn)
        End Function

        Public Sub SetIMPORTE_NO_GRAVADONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_NO_GRAVADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IVANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IVAColumn)
        End Function

        Public Sub SetIMPORTE_IVANull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IMPUESTOS_INTERNOSNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn)
        End Function

        Public Sub SetIMPORTE_IMPUESTOS_INTERNOSNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IMPUESTO_ICLYGNNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS._IMPORTE_IMPUESTO_ICLYGNColumn)
        End Function

        Public Sub SetIMPORTE_IMPUESTO_ICLYGNNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS._IMPORTE_IMPUESTO_ICLYGNColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IMPUESTO_THNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS._IMPORTE_IMPUESTO_THColumn)
        End Function

        Public Sub SetIMPORTE_IMPUESTO_THNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS._IMPORTE_IMPUESTO_THColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_TOTALColumn)
        End Function

        Public Sub SetIMPORTE_TOTALNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.IMPORTE_TOTALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_ACTIVIDADNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CODIGO_ACTIVIDADColumn)
        End Function

        Public Sub SetCODIGO_ACTIVIDADNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.CODIGO_ACTIVIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_ITEM_STOCKNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_ITEM_STOCKColumn)
        End Function

        Public Sub SetTIPO_ITEM_STOCKNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_ITEMS.TIPO_ITEM_STOCKColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_PRESUPUESTOS_ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_PRESUPUESTOS_ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_PRESUPUESTOS_ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_PRESUPUESTOS_ITEMSRow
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

    Public Delegate Sub VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEvent)

    Partial Public Class VENTAS_PRESUPUESTOS_IMPUESTOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_PRESUPUESTOS_IMPUESTOSRow)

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
            Me.TableName = "VENTAS_PRESUPUESTOS_IMPUESTOS"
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_PRESUPUESTOS_IMPUESTOSRow
            Get
                Return CType(Me.Rows(index), VENTAS_PRESUPUESTOS_IMPUESTOSRow)
            End Get
        End Property

        Public Event VENTAS_PRESUPUESTOS_IMPUESTOSRowChanging As VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEventHandler
        Public Event VENTAS_PRESUPUESTOS_IMPUESTOSRowChanged As VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEventHandler
        Public Event VENTAS_PRESUPUESTOS_IMPUESTOSRowDeleting As VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEventHandler
        Public Event VENTAS_PRESUPUESTOS_IMPUESTOSRowDeleted As VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEventHandler

        Public Overloads Sub AddVENTAS_PRESUPUESTOS_IMPUESTOSRow(ByVal row As VENTAS_PRESUPUESTOS_IMPUESTOSRow)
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
            Me.columnPORCENTAJE_IVA = New Global.System.Data.DataColumn("PORCENTAJE_IVA", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_IVA)
            Me.columnBASE_IMPONIBLE = New Global.System.Data.DataColumn("BASE_IMPONIBLE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBASE_IMPONIBLE)
            Me.columnALICUOTA = New Global.System.Data.DataColumn("ALICUOTA", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnALICUOTA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
        End Sub

        Public Function NewVENTAS_PRESUPUESTOS_IMPUESTOSRow() As VENTAS_PRESUPUESTOS_IMPUESTOSRow
            Return CType(Me.NewRow, VENTAS_PRESUPUESTOS_IMPUESTOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_PRESUPUESTOS_IMPUESTOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_PRESUPUESTOS_IMPUESTOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_PRESUPUESTOS_IMPUESTOSRowChanged(Me, New VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_PRESUPUESTOS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_PRESUPUESTOS_IMPUESTOSRowChanging(Me, New VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_PRESUPUESTOS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_PRESUPUESTOS_IMPUESTOSRowDeleted(Me, New VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_PRESUPUESTOS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_PRESUPUESTOS_IMPUESTOSRowDeleting(Me, New VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEvent(CType(e.Row, VENTAS_PRESUPUESTOS_IMPUESTOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_PRESUPUESTOS_IMPUESTOSRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_PRESUPUESTOS_IMPUESTOS As VENTAS_PRESUPUESTOS_IMPUESTOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS = CType(Me.Table, VENTAS_PRESUPUESTOS_IMPUESTOSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.RENGLONColumn) = value
            End Set
        End Property

        Public Property TIPO_DETERMINACION() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_DETERMINACIONColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_DETERMINACION' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_DETERMINACIONColumn) = value
            End Set
        End Property

        Public Property CODIGO() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.CODIGOColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property TIPO_IMPUESTO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_IMPUESTOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_IMPUESTO' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_IMPUESTOColumn) = value
            End Set
        End Property

        Public Property TIPO_JURISDICCION_IIBB() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_JURISDICCION_IIBB' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn) = value
            End Set
        End Property

        Public Property JURISDICCION_MUNICIPAL() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.JURISDICCION_MUNICIPALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'JURISDICCION_MUNICIPAL' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.JURISDICCION_MUNICIPALColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_IVA() As Single
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.PORCENTAJE_IVAColumn), Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_IVA' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Single)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.PORCENTAJE_IVAColumn) = value
            End Set
        End Property

        Public Property BASE_IMPONIBLE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.BASE_IMPONIBLEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BASE_IMPONIBLE' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.BASE_IMPONIBLEColumn) = value
            End Set
        End Property

        Public Property ALICUOTA() As Single
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.ALICUOTAColumn), Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ALICUOTA' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Single)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.ALICUOTAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'VENTAS_PRESUPUESTOS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_DETERMINACIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_DETERMINACIONColumn)
        End Function

        Public Sub SetTIPO_DETERMINACIONNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_DETERMINACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_IMPUESTONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_IMPUESTOColumn)
        End Function

        Public Sub SetTIPO_IMPUESTONull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_IMPUESTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_JURISDICCION_IIBBNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn)
        End Function

        Public Sub SetTIPO_JURISDICCION_IIBBNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsJURISDICCION_MUNICIPALNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.JURISDICCION_MUNICIPALColumn)
        End Function

        Public Sub SetJURISDICCION_MUNICIPALNull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.JURISDICCION_MUNICIPALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_IVANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.PORCENTAJE_IVAColumn)
        End Function

        Public Sub SetPORCENTAJE_IVANull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.PORCENTAJE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBASE_IMPONIBLENull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.BASE_IMPONIBLEColumn)
        End Function

        Public Sub SetBASE_IMPONIBLENull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.BASE_IMPONIBLEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsALICUOTANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.ALICUOTAColumn)
        End Function

        Public Sub SetALICUOTANull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.ALICUOTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableVENTAS_PRESUPUESTOS_IMPUESTOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_PRESUPUESTOS_IMPUESTOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_PRESUPUESTOS_IMPUESTOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_PRESUPUESTOS_IMPUESTOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_PRESUPUESTOS_IMPUESTOSRow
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

    Public Delegate Sub MEDIOS_PAGORowChangeEventHandler(ByVal sender As Object, ByVal e As MEDIOS_PAGORowChangeEvent)

    Partial Public Class MEDIOS_PAGODataTable
        Inherits Global.System.Data.TypedTableBase(Of MEDIOS_PAGORow)

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnTIPO_MEDIO_PAGO = MyBase.Columns("TIPO_MEDIO_PAGO")
            Me.columnDESCRIPCION_TIPO_MEDIO_PAGO = MyBase.Columns("DESCRIPCION_TIPO_MEDIO_PAGO")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnDETALLE = MyBase.Columns("DETALLE")
            Me.columnCODIGO_CUENTA = MyBase.Columns("CODIGO_CUENTA")
            Me.columnDESCRIPCION_CUENTA = MyBase.Columns("DESCRIPCION_CUENTA")
            Me.columnESTADO_CONCILIACION = MyBase.Columns("ESTADO_CONCILIACION")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnTIPO_MEDIO_PAGO = New Global.System.Data.DataColumn("TIPO_MEDIO_PAGO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_MEDIO_PAGO)
            Me.columnDESCRIPCION_TIPO_MEDIO_PAGO = New Global.System.Data.DataColumn("DESCRIPCION_TIPO_MEDIO_PAGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION_TIPO_MEDIO_PAGO)
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnDETALLE = New Global.System.Data.DataColumn("DETALLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDETALLE)
            Me.columnCODIGO_CUENTA = New Global.System.Data.DataColumn("CODIGO_CUENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_CUENTA)
            Me.columnDESCRIPCION_CUENTA = New Global.System.Data.DataColumn("DESCRIPCION_CUENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION_CUENTA)
            Me.columnESTADO_CONCILIACION = New Global.System.Data.DataColumn("ESTADO_CONCILIACION", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnESTADO_CONCILIACION)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MEDIOS_PAGORow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MEDIOS_PAGORow)
        End Function

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent MEDIOS_PAGORowChanging(Me, New MEDIOS_PAGORowChangeEvent(CType(e.Row, MEDIOS_PAGORow), e.Action))
        End Sub

    End Class

    Partial Public Class MEDIOS_PAGORow
        Inherits Global.System.Data.DataRow

        Private tableMEDIOS_PAGO As MEDIOS_PAGODataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMEDIOS_PAGO = CType(Me.Table, MEDIOS_PAGODataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableMEDIOS_PAGO.RENGLONColumn) = value
            End Set
        End Property

        Public Property TIPO_MEDIO_PAGO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.TIPO_MEDIO_PAGOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_MEDIO_PAGO' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableMEDIOS_PAGO.TIPO_MEDIO_PAGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION_TIPO_MEDIO_PAGO() As String
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.DESCRIPCION_TIPO_MEDIO_PAGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION_TIPO_MEDIO_PAGO' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMEDIOS_PAGO.DESCRIPCION_TIPO_MEDIO_PAGOColumn) = value
            End Set
        End Property

        Public Property CODIGO() As Short
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.CODIGOColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableMEDIOS_PAGO.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMEDIOS_PAGO.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property DETALLE() As String
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.DETALLEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DETALLE' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMEDIOS_PAGO.DETALLEColumn) = value
            End Set
        End Property

        Public Property CODIGO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.CODIGO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_CUENTA' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMEDIOS_PAGO.CODIGO_CUENTAColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.DESCRIPCION_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION_CUENTA' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMEDIOS_PAGO.DESCRIPCION_CUENTAColumn) = value
            End Set
        End Property

        Public Property ESTADO_CONCILIACION() As Byte
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.ESTADO_CONCILIACIONColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ESTADO_CONCILIACION' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableMEDIOS_PAGO.ESTADO_CONCILIACIONColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableMEDIOS_PAGO.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'MEDIOS_PAGO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableMEDIOS_PAGO.IMPORTEColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableMEDIOS_PAGO.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_MEDIO_PAGONull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.TIPO_MEDIO_PAGOColumn)
        End Function

        Public Sub SetTIPO_MEDIO_PAGONull()
            Me(Me.tableMEDIOS_PAGO.TIPO_MEDIO_PAGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCION_TIPO_MEDIO_PAGONull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.DESCRIPCION_TIPO_MEDIO_PAGOColumn)
        End Function

        Public Sub SetDESCRIPCION_TIPO_MEDIO_PAGONull()
            Me(Me.tableMEDIOS_PAGO.DESCRIPCION_TIPO_MEDIO_PAGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableMEDIOS_PAGO.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableMEDIOS_PAGO.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDETALLENull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.DETALLEColumn)
        End Function

        Public Sub SetDETALLENull()
            Me(Me.tableMEDIOS_PAGO.DETALLEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.CODIGO_CUENTAColumn)
        End Function

        Public Sub SetCODIGO_CUENTANull()
            Me(Me.tableMEDIOS_PAGO.CODIGO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCION_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.DESCRIPCION_CUENTAColumn)
        End Function

        Public Sub SetDESCRIPCION_CUENTANull()
            Me(Me.tableMEDIOS_PAGO.DESCRIPCION_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsESTADO_CONCILIACIONNull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.ESTADO_CONCILIACIONColumn)
        End Function

        Public Sub SetESTADO_CONCILIACIONNull()
            Me(Me.tableMEDIOS_PAGO.ESTADO_CONCILIACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableMEDIOS_PAGO.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableMEDIOS_PAGO.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class MEDIOS_PAGORowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As MEDIOS_PAGORow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As MEDIOS_PAGORow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As MEDIOS_PAGORow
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
