Option Strict Off
Option Explicit On

Partial Public Class DataSetCOMPRAS_FACTURAS
    Inherits Global.System.Data.DataSet

    Private tableCOMPRAS_FACTURAS_IMPUESTOS As COMPRAS_FACTURAS_IMPUESTOSDataTable
    Private tableCOMPRAS_FACTURAS_ITEMS As COMPRAS_FACTURAS_ITEMSDataTable
    Private tableCOMPRAS_FACTURAS_ORDENES_COMPRA As COMPRAS_FACTURAS_ORDENES_COMPRADataTable
    Private tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSDataTable
    Private tableCOMPRAS_FACTURAS_RECEPCION As COMPRAS_FACTURAS_RECEPCIONDataTable
    Private tableCOMPRAS_FACTURAS_TIQUES_BASCULA As COMPRAS_FACTURAS_TIQUES_BASCULADataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetCOMPRAS_FACTURAS"
        Me.tableCOMPRAS_FACTURAS_IMPUESTOS = New COMPRAS_FACTURAS_IMPUESTOSDataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_FACTURAS_IMPUESTOS)
        Me.tableCOMPRAS_FACTURAS_ITEMS = New COMPRAS_FACTURAS_ITEMSDataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_FACTURAS_ITEMS)
        Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA = New COMPRAS_FACTURAS_ORDENES_COMPRADataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA)
        Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS = New COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSDataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS)
        Me.tableCOMPRAS_FACTURAS_RECEPCION = New COMPRAS_FACTURAS_RECEPCIONDataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_FACTURAS_RECEPCION)
        Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA = New COMPRAS_FACTURAS_TIQUES_BASCULADataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA)
    End Sub

    Public ReadOnly Property COMPRAS_FACTURAS_IMPUESTOS() As COMPRAS_FACTURAS_IMPUESTOSDataTable
        Get
            Return Me.tableCOMPRAS_FACTURAS_IMPUESTOS
        End Get
    End Property

    Public ReadOnly Property COMPRAS_FACTURAS_ITEMS() As COMPRAS_FACTURAS_ITEMSDataTable
        Get
            Return Me.tableCOMPRAS_FACTURAS_ITEMS
        End Get
    End Property

    Public ReadOnly Property COMPRAS_FACTURAS_ORDENES_COMPRA() As COMPRAS_FACTURAS_ORDENES_COMPRADataTable
        Get
            Return Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA
        End Get
    End Property

    Public ReadOnly Property COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS() As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSDataTable
        Get
            Return Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS
        End Get
    End Property

    Public ReadOnly Property COMPRAS_FACTURAS_RECEPCION() As COMPRAS_FACTURAS_RECEPCIONDataTable
        Get
            Return Me.tableCOMPRAS_FACTURAS_RECEPCION
        End Get
    End Property

    Public ReadOnly Property COMPRAS_FACTURAS_TIQUES_BASCULA() As COMPRAS_FACTURAS_TIQUES_BASCULADataTable
        Get
            Return Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA
        End Get
    End Property

    Public Delegate Sub COMPRAS_FACTURAS_IMPUESTOSRowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_FACTURAS_IMPUESTOSRowChangeEvent)

    Partial Public Class COMPRAS_FACTURAS_IMPUESTOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_FACTURAS_IMPUESTOSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnTIPO_IMPUESTO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnTIPO_JURISDICCION_IIBB As Global.System.Data.DataColumn
        Private columnJURISDICCION_MUNICIPAL As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "COMPRAS_FACTURAS_IMPUESTOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property TIPO_IMPUESTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_IMPUESTO
            End Get
        End Property

        Public ReadOnly Property DESCRIPCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As COMPRAS_FACTURAS_IMPUESTOSRow
            Get
                Return CType(Me.Rows(index), COMPRAS_FACTURAS_IMPUESTOSRow)
            End Get
        End Property

        Public Event COMPRAS_FACTURAS_IMPUESTOSRowChanging As COMPRAS_FACTURAS_IMPUESTOSRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_IMPUESTOSRowChanged As COMPRAS_FACTURAS_IMPUESTOSRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_IMPUESTOSRowDeleting As COMPRAS_FACTURAS_IMPUESTOSRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_IMPUESTOSRowDeleted As COMPRAS_FACTURAS_IMPUESTOSRowChangeEventHandler

        Public Overloads Sub AddCOMPRAS_FACTURAS_IMPUESTOSRow(ByVal row As COMPRAS_FACTURAS_IMPUESTOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnTIPO_IMPUESTO = MyBase.Columns("TIPO_IMPUESTO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnTIPO_JURISDICCION_IIBB = MyBase.Columns("TIPO_JURISDICCION_IIBB")
            Me.columnJURISDICCION_MUNICIPAL = MyBase.Columns("JURISDICCION_MUNICIPAL")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnTIPO_IMPUESTO = New Global.System.Data.DataColumn("TIPO_IMPUESTO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_IMPUESTO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnTIPO_JURISDICCION_IIBB = New Global.System.Data.DataColumn("TIPO_JURISDICCION_IIBB", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_JURISDICCION_IIBB)
            Me.columnJURISDICCION_MUNICIPAL = New Global.System.Data.DataColumn("JURISDICCION_MUNICIPAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnJURISDICCION_MUNICIPAL)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
        End Sub

        Public Function NewCOMPRAS_FACTURAS_IMPUESTOSRow() As COMPRAS_FACTURAS_IMPUESTOSRow
            Return CType(Me.NewRow, COMPRAS_FACTURAS_IMPUESTOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COMPRAS_FACTURAS_IMPUESTOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COMPRAS_FACTURAS_IMPUESTOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COMPRAS_FACTURAS_IMPUESTOSRowChanged(Me, New COMPRAS_FACTURAS_IMPUESTOSRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COMPRAS_FACTURAS_IMPUESTOSRowChanging(Me, New COMPRAS_FACTURAS_IMPUESTOSRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent COMPRAS_FACTURAS_IMPUESTOSRowDeleted(Me, New COMPRAS_FACTURAS_IMPUESTOSRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_IMPUESTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent COMPRAS_FACTURAS_IMPUESTOSRowDeleting(Me, New COMPRAS_FACTURAS_IMPUESTOSRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_IMPUESTOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class COMPRAS_FACTURAS_IMPUESTOSRow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_FACTURAS_IMPUESTOS As COMPRAS_FACTURAS_IMPUESTOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_FACTURAS_IMPUESTOS = CType(Me.Table, COMPRAS_FACTURAS_IMPUESTOSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'COMPRAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.RENGLONColumn) = value
            End Set
        End Property

        Public Property TIPO_IMPUESTO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_IMPUESTO' in table 'COMPRAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'COMPRAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property TIPO_JURISDICCION_IIBB() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_JURISDICCION_IIBB' in table 'COMPRAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn) = value
            End Set
        End Property

        Public Property JURISDICCION_MUNICIPAL() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.JURISDICCION_MUNICIPALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'JURISDICCION_MUNICIPAL' in table 'COMPRAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.JURISDICCION_MUNICIPALColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'COMPRAS_FACTURAS_IMPUESTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_IMPUESTONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTOColumn)
        End Function

        Public Sub SetTIPO_IMPUESTONull()
            Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.TIPO_IMPUESTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_JURISDICCION_IIBBNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn)
        End Function

        Public Sub SetTIPO_JURISDICCION_IIBBNull()
            Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.TIPO_JURISDICCION_IIBBColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsJURISDICCION_MUNICIPALNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.JURISDICCION_MUNICIPALColumn)
        End Function

        Public Sub SetJURISDICCION_MUNICIPALNull()
            Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.JURISDICCION_MUNICIPALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableCOMPRAS_FACTURAS_IMPUESTOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_FACTURAS_IMPUESTOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_FACTURAS_IMPUESTOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_FACTURAS_IMPUESTOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_FACTURAS_IMPUESTOSRow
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

    Public Delegate Sub COMPRAS_FACTURAS_ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_FACTURAS_ITEMSRowChangeEvent)

    Partial Public Class COMPRAS_FACTURAS_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_FACTURAS_ITEMSRow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "COMPRAS_FACTURAS_ITEMS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property TIPO_CONCEPTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CONCEPTO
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

        Public ReadOnly Property DETALLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDETALLE
            End Get
        End Property

        Public ReadOnly Property UNIDAD_MEDIDAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNIDAD_MEDIDA
            End Get
        End Property

        Public ReadOnly Property UNIDAD_MEDIDA_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNIDAD_MEDIDA_COMPRA
            End Get
        End Property

        Public ReadOnly Property COEFICIENTE_UNIDAD_MEDIDAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOEFICIENTE_UNIDAD_MEDIDA
            End Get
        End Property

        Public ReadOnly Property CODIGO_ITEM_PROVEEDORColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_ITEM_PROVEEDOR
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

        Public ReadOnly Property IMPORTE_BONIFICACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_BONIFICACION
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

        Public ReadOnly Property IMPORTE_IVA_COMPUTABLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_IVA_COMPUTABLE
            End Get
        End Property

        Public ReadOnly Property IMPORTE_TOTALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_TOTAL
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_ANULADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_ANULADO
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_REMITIDOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_REMITIDO
            End Get
        End Property

        Public ReadOnly Property TIPO_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_ASIENTOS_COSTOS_CONCEPTOS
            End Get
        End Property

        Public ReadOnly Property BULTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBULTO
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As COMPRAS_FACTURAS_ITEMSRow
            Get
                Return CType(Me.Rows(index), COMPRAS_FACTURAS_ITEMSRow)
            End Get
        End Property

        Public Event COMPRAS_FACTURAS_ITEMSRowChanging As COMPRAS_FACTURAS_ITEMSRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_ITEMSRowChanged As COMPRAS_FACTURAS_ITEMSRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_ITEMSRowDeleting As COMPRAS_FACTURAS_ITEMSRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_ITEMSRowDeleted As COMPRAS_FACTURAS_ITEMSRowChangeEventHandler

        Public Overloads Sub AddCOMPRAS_FACTURAS_ITEMSRow(ByVal row As COMPRAS_FACTURAS_ITEMSRow)
            Me.Rows.Add(row)
        End Sub

    End Class

    Partial Public Class COMPRAS_FACTURAS_ITEMSRow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_FACTURAS_ITEMS As COMPRAS_FACTURAS_ITEMSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_FACTURAS_ITEMS = CType(Me.Table, COMPRAS_FACTURAS_ITEMSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.RENGLONColumn) = value
            End Set
        End Property

        Public Property TIPO_CONCEPTO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_CONCEPTOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CONCEPTO' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_CONCEPTOColumn) = value
            End Set
        End Property

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property DETALLE() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.DETALLEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DETALLE' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.DETALLEColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA_COMPRA() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.UNIDAD_MEDIDA_COMPRAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA_COMPRA' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.UNIDAD_MEDIDA_COMPRAColumn) = value
            End Set
        End Property

        Public Property COEFICIENTE_UNIDAD_MEDIDA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.COEFICIENTE_UNIDAD_MEDIDAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COEFICIENTE_UNIDAD_MEDIDA' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.COEFICIENTE_UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property CODIGO_ITEM_PROVEEDOR() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CODIGO_ITEM_PROVEEDORColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_ITEM_PROVEEDOR' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CODIGO_ITEM_PROVEEDORColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDADColumn) = value
            End Set
        End Property

        Public Property PRECIO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.PRECIOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.PRECIOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_BONIFICACION() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_BONIFICACIONColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_BONIFICACION' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_BONIFICACIONColumn) = value
            End Set
        End Property

        Public Property TIPO_PORCENTAJE_IVA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_PORCENTAJE_IVAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_PORCENTAJE_IVA' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_PORCENTAJE_IVAColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE_IVA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.PORCENTAJE_IVAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE_IVA' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.PORCENTAJE_IVAColumn) = value
            End Set
        End Property

        Public Property IMPORTE_GRAVADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_GRAVADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_GRAVADO' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_GRAVADOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_EXENTO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_EXENTOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_EXENTO' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_EXENTOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_NO_GRAVADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_NO_GRAVADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_NO_GRAVADO' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_NO_GRAVADOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IVA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_IVAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IVA' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_IVAColumn) = value
            End Set
        End Property

        Public Property IMPORTE_IVA_COMPUTABLE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_IVA_COMPUTABLEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_IVA_COMPUTABLE' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_IVA_COMPUTABLEColumn) = value
            End Set
        End Property

        Public Property IMPORTE_TOTAL() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_TOTALColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_TOTAL' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_TOTALColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_ANULADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDAD_ANULADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_ANULADO' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDAD_ANULADOColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_REMITIDO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDAD_REMITIDOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_REMITIDO' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDAD_REMITIDOColumn) = value
            End Set
        End Property

        Public Property TIPO_IMPUTACION() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_IMPUTACIONColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_IMPUTACION' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Property REGISTRO_ASIENTOS_COSTOS_CONCEPTOS() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_ASIENTOS_COSTOS_CONCEPTOS' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn) = value
            End Set
        End Property

        Public Property BULTO() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.BULTOColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BULTO' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.BULTOColumn) = value
            End Set
        End Property

        Public Property TIPO_ITEM_STOCK() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_ITEM_STOCKColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ITEM_STOCK' in table 'COMPRAS_FACTURAS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_ITEM_STOCKColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_CONCEPTONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_CONCEPTOColumn)
        End Function

        Public Sub SetTIPO_CONCEPTONull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_CONCEPTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDETALLENull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.DETALLEColumn)
        End Function

        Public Sub SetDETALLENull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.DETALLEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDA_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.UNIDAD_MEDIDA_COMPRAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDA_COMPRANull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.UNIDAD_MEDIDA_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCOEFICIENTE_UNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.COEFICIENTE_UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetCOEFICIENTE_UNIDAD_MEDIDANull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.COEFICIENTE_UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_ITEM_PROVEEDORNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.CODIGO_ITEM_PROVEEDORColumn)
        End Function

        Public Sub SetCODIGO_ITEM_PROVEEDORNull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CODIGO_ITEM_PROVEEDORColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.PRECIOColumn)
        End Function

        Public Sub SetPRECIONull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.PRECIOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_BONIFICACIONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_BONIFICACIONColumn)
        End Function

        Public Sub SetIMPORTE_BONIFICACIONNull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_BONIFICACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_PORCENTAJE_IVANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_PORCENTAJE_IVAColumn)
        End Function

        Public Sub SetTIPO_PORCENTAJE_IVANull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_PORCENTAJE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJE_IVANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.PORCENTAJE_IVAColumn)
        End Function

        Public Sub SetPORCENTAJE_IVANull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.PORCENTAJE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_GRAVADONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_GRAVADOColumn)
        End Function

        Public Sub SetIMPORTE_GRAVADONull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_GRAVADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_EXENTONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_EXENTOColumn)
        End Function

        Public Sub SetIMPORTE_EXENTONull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_EXENTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_NO_GRAVADONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_NO_GRAVADOColumn)
        End Function

        Public Sub SetIMPORTE_NO_GRAVADONull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_NO_GRAVADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IVANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_IVAColumn)
        End Function

        Public Sub SetIMPORTE_IVANull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_IVAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_IVA_COMPUTABLENull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_IVA_COMPUTABLEColumn)
        End Function

        Public Sub SetIMPORTE_IVA_COMPUTABLENull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_IVA_COMPUTABLEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_TOTALNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_TOTALColumn)
        End Function

        Public Sub SetIMPORTE_TOTALNull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.IMPORTE_TOTALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_ANULADONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDAD_ANULADOColumn)
        End Function

        Public Sub SetCANTIDAD_ANULADONull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDAD_ANULADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_REMITIDONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDAD_REMITIDOColumn)
        End Function

        Public Sub SetCANTIDAD_REMITIDONull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.CANTIDAD_REMITIDOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_IMPUTACIONColumn)
        End Function

        Public Sub SetTIPO_IMPUTACIONNull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn)
        End Function

        Public Sub SetREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBULTONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.BULTOColumn)
        End Function

        Public Sub SetBULTONull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.BULTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_ITEM_STOCKNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_ITEM_STOCKColumn)
        End Function

        Public Sub SetTIPO_ITEM_STOCKNull()
            Me(Me.tableCOMPRAS_FACTURAS_ITEMS.TIPO_ITEM_STOCKColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_FACTURAS_ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_FACTURAS_ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_FACTURAS_ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_FACTURAS_ITEMSRow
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

    Public Delegate Sub COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEvent)

    Partial Public Class COMPRAS_FACTURAS_ORDENES_COMPRADataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_FACTURAS_ORDENES_COMPRARow)

        Private columnREGISTRO_ORDEN_COMPRA As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "COMPRAS_FACTURAS_ORDENES_COMPRA"
            Me.InitClass()
        End Sub

        Public ReadOnly Property REGISTRO_ORDEN_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_ORDEN_COMPRA
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As COMPRAS_FACTURAS_ORDENES_COMPRARow
            Get
                Return CType(Me.Rows(index), COMPRAS_FACTURAS_ORDENES_COMPRARow)
            End Get
        End Property

        Public Event COMPRAS_FACTURAS_ORDENES_COMPRARowChanging As COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEventHandler
        Public Event COMPRAS_FACTURAS_ORDENES_COMPRARowChanged As COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEventHandler
        Public Event COMPRAS_FACTURAS_ORDENES_COMPRARowDeleting As COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEventHandler
        Public Event COMPRAS_FACTURAS_ORDENES_COMPRARowDeleted As COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEventHandler

        Public Overloads Sub AddCOMPRAS_FACTURAS_ORDENES_COMPRARow(ByVal row As COMPRAS_FACTURAS_ORDENES_COMPRARow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnREGISTRO_ORDEN_COMPRA = MyBase.Columns("REGISTRO_ORDEN_COMPRA")
        End Sub

        Private Sub InitClass()
            Me.columnREGISTRO_ORDEN_COMPRA = New Global.System.Data.DataColumn("REGISTRO_ORDEN_COMPRA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_ORDEN_COMPRA)
        End Sub

        Public Function NewCOMPRAS_FACTURAS_ORDENES_COMPRARow() As COMPRAS_FACTURAS_ORDENES_COMPRARow
            Return CType(Me.NewRow, COMPRAS_FACTURAS_ORDENES_COMPRARow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COMPRAS_FACTURAS_ORDENES_COMPRARow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COMPRAS_FACTURAS_ORDENES_COMPRARow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COMPRAS_FACTURAS_ORDENES_COMPRARowChanged(Me, New COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_ORDENES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COMPRAS_FACTURAS_ORDENES_COMPRARowChanging(Me, New COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_ORDENES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent COMPRAS_FACTURAS_ORDENES_COMPRARowDeleted(Me, New COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_ORDENES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent COMPRAS_FACTURAS_ORDENES_COMPRARowDeleting(Me, New COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_ORDENES_COMPRARow), e.Action))
        End Sub

    End Class

    Partial Public Class COMPRAS_FACTURAS_ORDENES_COMPRARow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_FACTURAS_ORDENES_COMPRA As COMPRAS_FACTURAS_ORDENES_COMPRADataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA = CType(Me.Table, COMPRAS_FACTURAS_ORDENES_COMPRADataTable)
        End Sub

        Public Property REGISTRO_ORDEN_COMPRA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_ORDEN_COMPRA' in table 'COMPRAS_FACTURAS_ORDENES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRAColumn) = value
            End Set
        End Property

        Public Function IsREGISTRO_ORDEN_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRAColumn)
        End Function

        Public Sub SetREGISTRO_ORDEN_COMPRANull()
            Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_FACTURAS_ORDENES_COMPRARowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_FACTURAS_ORDENES_COMPRARow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_FACTURAS_ORDENES_COMPRARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_FACTURAS_ORDENES_COMPRARow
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

    Public Delegate Sub COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEvent)

    Partial Public Class COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnREGISTRO_ORDEN_COMPRA As Global.System.Data.DataColumn
        Private columnRENGLON_ORDEN_COMPRA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property REGISTRO_ORDEN_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_ORDEN_COMPRA
            End Get
        End Property

        Public ReadOnly Property RENGLON_ORDEN_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_ORDEN_COMPRA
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow
            Get
                Return CType(Me.Rows(index), COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow)
            End Get
        End Property

        Public Event COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChanging As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChanged As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowDeleting As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowDeleted As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler

        Public Overloads Sub AddCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow(ByVal row As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnREGISTRO_ORDEN_COMPRA = MyBase.Columns("REGISTRO_ORDEN_COMPRA")
            Me.columnRENGLON_ORDEN_COMPRA = MyBase.Columns("RENGLON_ORDEN_COMPRA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnREGISTRO_ORDEN_COMPRA = New Global.System.Data.DataColumn("REGISTRO_ORDEN_COMPRA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_ORDEN_COMPRA)
            Me.columnRENGLON_ORDEN_COMPRA = New Global.System.Data.DataColumn("RENGLON_ORDEN_COMPRA", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_ORDEN_COMPRA)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
        End Sub

        Public Function NewCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow() As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow
            Return CType(Me.NewRow, COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChanged(Me, New COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChanging(Me, New COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowDeleted(Me, New COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowDeleting(Me, New COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow), e.Action))
        End Sub

    End Class

    Partial Public Class COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS = CType(Me.Table, COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.RENGLONColumn) = value
            End Set
        End Property

        Public Property REGISTRO_ORDEN_COMPRA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.REGISTRO_ORDEN_COMPRAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_ORDEN_COMPRA' in table 'COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.REGISTRO_ORDEN_COMPRAColumn) = value
            End Set
        End Property

        Public Property RENGLON_ORDEN_COMPRA() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.RENGLON_ORDEN_COMPRAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_ORDEN_COMPRA' in table 'COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.RENGLON_ORDEN_COMPRAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.CANTIDADColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_ORDEN_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.REGISTRO_ORDEN_COMPRAColumn)
        End Function

        Public Sub SetREGISTRO_ORDEN_COMPRANull()
            Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.REGISTRO_ORDEN_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_ORDEN_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.RENGLON_ORDEN_COMPRAColumn)
        End Function

        Public Sub SetRENGLON_ORDEN_COMPRANull()
            Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.RENGLON_ORDEN_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow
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

    Public Delegate Sub COMPRAS_FACTURAS_RECEPCIONRowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_FACTURAS_RECEPCIONRowChangeEvent)

    Partial Public Class COMPRAS_FACTURAS_RECEPCIONDataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_FACTURAS_RECEPCIONRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnREGISTRO_RECEPCION As Global.System.Data.DataColumn
        Private columnRENGLON_RECEPCION As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "COMPRAS_FACTURAS_RECEPCION"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property REGISTRO_RECEPCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_RECEPCION
            End Get
        End Property

        Public ReadOnly Property RENGLON_RECEPCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_RECEPCION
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As COMPRAS_FACTURAS_RECEPCIONRow
            Get
                Return CType(Me.Rows(index), COMPRAS_FACTURAS_RECEPCIONRow)
            End Get
        End Property

        Public Event COMPRAS_FACTURAS_RECEPCIONRowChanging As COMPRAS_FACTURAS_RECEPCIONRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_RECEPCIONRowChanged As COMPRAS_FACTURAS_RECEPCIONRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_RECEPCIONRowDeleting As COMPRAS_FACTURAS_RECEPCIONRowChangeEventHandler
        Public Event COMPRAS_FACTURAS_RECEPCIONRowDeleted As COMPRAS_FACTURAS_RECEPCIONRowChangeEventHandler

        Public Overloads Sub AddCOMPRAS_FACTURAS_RECEPCIONRow(ByVal row As COMPRAS_FACTURAS_RECEPCIONRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnREGISTRO_RECEPCION = MyBase.Columns("REGISTRO_RECEPCION")
            Me.columnRENGLON_RECEPCION = MyBase.Columns("RENGLON_RECEPCION")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnREGISTRO_RECEPCION = New Global.System.Data.DataColumn("REGISTRO_RECEPCION", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_RECEPCION)
            Me.columnRENGLON_RECEPCION = New Global.System.Data.DataColumn("RENGLON_RECEPCION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_RECEPCION)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
        End Sub

        Public Function NewCOMPRAS_FACTURAS_RECEPCIONRow() As COMPRAS_FACTURAS_RECEPCIONRow
            Return CType(Me.NewRow, COMPRAS_FACTURAS_RECEPCIONRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COMPRAS_FACTURAS_RECEPCIONRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COMPRAS_FACTURAS_RECEPCIONRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COMPRAS_FACTURAS_RECEPCIONRowChanged(Me, New COMPRAS_FACTURAS_RECEPCIONRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_RECEPCIONRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COMPRAS_FACTURAS_RECEPCIONRowChanging(Me, New COMPRAS_FACTURAS_RECEPCIONRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_RECEPCIONRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent COMPRAS_FACTURAS_RECEPCIONRowDeleted(Me, New COMPRAS_FACTURAS_RECEPCIONRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_RECEPCIONRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent COMPRAS_FACTURAS_RECEPCIONRowDeleting(Me, New COMPRAS_FACTURAS_RECEPCIONRowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_RECEPCIONRow), e.Action))
        End Sub

    End Class

    Partial Public Class COMPRAS_FACTURAS_RECEPCIONRow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_FACTURAS_RECEPCION As COMPRAS_FACTURAS_RECEPCIONDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_FACTURAS_RECEPCION = CType(Me.Table, COMPRAS_FACTURAS_RECEPCIONDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'COMPRAS_FACTURAS_RECEPCION' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.RENGLONColumn) = value
            End Set
        End Property

        Public Property REGISTRO_RECEPCION() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.REGISTRO_RECEPCIONColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_RECEPCION' in table 'COMPRAS_FACTURAS_RECEPCION' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.REGISTRO_RECEPCIONColumn) = value
            End Set
        End Property

        Public Property RENGLON_RECEPCION() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.RENGLON_RECEPCIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_RECEPCION' in table 'COMPRAS_FACTURAS_RECEPCION' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.RENGLON_RECEPCIONColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'COMPRAS_FACTURAS_RECEPCION' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.CANTIDADColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_RECEPCION.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_RECEPCIONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_RECEPCION.REGISTRO_RECEPCIONColumn)
        End Function

        Public Sub SetREGISTRO_RECEPCIONNull()
            Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.REGISTRO_RECEPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_RECEPCIONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_RECEPCION.RENGLON_RECEPCIONColumn)
        End Function

        Public Sub SetRENGLON_RECEPCIONNull()
            Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.RENGLON_RECEPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_RECEPCION.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableCOMPRAS_FACTURAS_RECEPCION.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_FACTURAS_RECEPCIONRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_FACTURAS_RECEPCIONRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_FACTURAS_RECEPCIONRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_FACTURAS_RECEPCIONRow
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

    Public Delegate Sub COMPRAS_FACTURAS_TIQUES_BASCULARowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_FACTURAS_TIQUES_BASCULARowChangeEvent)

    Partial Public Class COMPRAS_FACTURAS_TIQUES_BASCULADataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_FACTURAS_TIQUES_BASCULARow)

        Public Overloads Sub AddCOMPRAS_FACTURAS_TIQUES_BASCULARow(ByVal row As COMPRAS_FACTURAS_TIQUES_BASCULARow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnREGISTRO_TIQUE_BASCULA = MyBase.Columns("REGISTRO_TIQUE_BASCULA")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnPESO = MyBase.Columns("PESO")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnREGISTRO_TIQUE_BASCULA = New Global.System.Data.DataColumn("REGISTRO_TIQUE_BASCULA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_TIQUE_BASCULA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnPESO = New Global.System.Data.DataColumn("PESO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPESO)
        End Sub

        Public Function NewCOMPRAS_FACTURAS_TIQUES_BASCULARow() As COMPRAS_FACTURAS_TIQUES_BASCULARow
            Return CType(Me.NewRow, COMPRAS_FACTURAS_TIQUES_BASCULARow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COMPRAS_FACTURAS_TIQUES_BASCULARow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COMPRAS_FACTURAS_TIQUES_BASCULARow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COMPRAS_FACTURAS_TIQUES_BASCULARowChanged(Me, New COMPRAS_FACTURAS_TIQUES_BASCULARowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_TIQUES_BASCULARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COMPRAS_FACTURAS_TIQUES_BASCULARowChanging(Me, New COMPRAS_FACTURAS_TIQUES_BASCULARowChangeEvent(CType(e.Row, COMPRAS_FACTURAS_TIQUES_BASCULARow), e.Action))
        End Sub

    End Class

    Partial Public Class COMPRAS_FACTURAS_TIQUES_BASCULARow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_FACTURAS_TIQUES_BASCULA As COMPRAS_FACTURAS_TIQUES_BASCULADataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA = CType(Me.Table, COMPRAS_FACTURAS_TIQUES_BASCULADataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'COMPRAS_FACTURAS_TIQUES_BASCULA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.RENGLONColumn) = value
            End Set
        End Property

        Public Property REGISTRO_TIQUE_BASCULA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_TIQUE_BASCULA' in table 'COMPRAS_FACTURAS_TIQUES_BASCULA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'COMPRAS_FACTURAS_TIQUES_BASCULA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.IMPORTEColumn) = value
            End Set
        End Property

        Public Property PESO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.PESOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PESO' in table 'COMPRAS_FACTURAS_TIQUES_BASCULA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.PESOColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_TIQUE_BASCULANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULAColumn)
        End Function

        Public Sub SetREGISTRO_TIQUE_BASCULANull()
            Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPESONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.PESOColumn)
        End Function

        Public Sub SetPESONull()
            Me(Me.tableCOMPRAS_FACTURAS_TIQUES_BASCULA.PESOColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_FACTURAS_TIQUES_BASCULARowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_FACTURAS_TIQUES_BASCULARow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_FACTURAS_TIQUES_BASCULARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_FACTURAS_TIQUES_BASCULARow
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
