Option Strict Off
Option Explicit On

Partial Public Class DataSetVENTAS_RECIBOS
    Inherits Global.System.Data.DataSet

    Private tableRECIBOS_FACTURAS As RECIBOS_FACTURASDataTable
    Private tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTADataTable
    Private tableRECIBOS_OTROS_CONCEPTOS As RECIBOS_OTROS_CONCEPTOSDataTable
    Private tableRECIBOS_VALES_COMPRA As RECIBOS_VALES_COMPRADataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetVENTAS_RECIBOS"
        Me.tableRECIBOS_FACTURAS = New RECIBOS_FACTURASDataTable()
        MyBase.Tables.Add(Me.tableRECIBOS_FACTURAS)
        Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA = New RECIBOS_IMPUTACIONES_PAGOS_A_CUENTADataTable()
        MyBase.Tables.Add(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA)
        Me.tableRECIBOS_OTROS_CONCEPTOS = New RECIBOS_OTROS_CONCEPTOSDataTable()
        MyBase.Tables.Add(Me.tableRECIBOS_OTROS_CONCEPTOS)
        Me.tableRECIBOS_VALES_COMPRA = New RECIBOS_VALES_COMPRADataTable()
        MyBase.Tables.Add(Me.tableRECIBOS_VALES_COMPRA)
    End Sub

    Public ReadOnly Property RECIBOS_FACTURAS() As RECIBOS_FACTURASDataTable
        Get
            Return Me.tableRECIBOS_FACTURAS
        End Get
    End Property

    Public ReadOnly Property RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA() As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTADataTable
        Get
            Return Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA
        End Get
    End Property

    Public ReadOnly Property RECIBOS_OTROS_CONCEPTOS() As RECIBOS_OTROS_CONCEPTOSDataTable
        Get
            Return Me.tableRECIBOS_OTROS_CONCEPTOS
        End Get
    End Property

    Public ReadOnly Property RECIBOS_VALES_COMPRA() As RECIBOS_VALES_COMPRADataTable
        Get
            Return Me.tableRECIBOS_VALES_COMPRA
        End Get
    End Property

    Public Delegate Sub RECIBOS_FACTURASRowChangeEventHandler(ByVal sender As Object, ByVal e As RECIBOS_FACTURASRowChangeEvent)

    Partial Public Class RECIBOS_FACTURASDataTable
        Inherits Global.System.Data.TypedTableBase(Of RECIBOS_FACTURASRow)

        Private columnNUMERO_LOCAL_FACTURA As Global.System.Data.DataColumn
        Private columnREGISTRO_FACTURA As Global.System.Data.DataColumn
        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnTIPO_MONEDA As Global.System.Data.DataColumn
        Private columnCOTIZACION_MONEDA_FACTURA As Global.System.Data.DataColumn
        Private columnCOTIZACION_MONEDA_RECIBO As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "RECIBOS_FACTURAS"
            Me.InitClass()
        End Sub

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

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property DESCRIPCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION
            End Get
        End Property

        Public ReadOnly Property TIPO_MONEDAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_MONEDA
            End Get
        End Property

        Public ReadOnly Property COTIZACION_MONEDA_FACTURAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOTIZACION_MONEDA_FACTURA
            End Get
        End Property

        Public ReadOnly Property COTIZACION_MONEDA_RECIBOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOTIZACION_MONEDA_RECIBO
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As RECIBOS_FACTURASRow
            Get
                Return CType(Me.Rows(index), RECIBOS_FACTURASRow)
            End Get
        End Property

        Public Event RECIBOS_FACTURASRowChanging As RECIBOS_FACTURASRowChangeEventHandler
        Public Event RECIBOS_FACTURASRowChanged As RECIBOS_FACTURASRowChangeEventHandler
        Public Event RECIBOS_FACTURASRowDeleting As RECIBOS_FACTURASRowChangeEventHandler
        Public Event RECIBOS_FACTURASRowDeleted As RECIBOS_FACTURASRowChangeEventHandler

        Public Overloads Sub AddRECIBOS_FACTURASRow(ByVal row As RECIBOS_FACTURASRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnNUMERO_LOCAL_FACTURA = MyBase.Columns("NUMERO_LOCAL_FACTURA")
            Me.columnREGISTRO_FACTURA = MyBase.Columns("REGISTRO_FACTURA")
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnTIPO_MONEDA = MyBase.Columns("TIPO_MONEDA")
            Me.columnCOTIZACION_MONEDA_FACTURA = MyBase.Columns("COTIZACION_MONEDA_FACTURA")
            Me.columnCOTIZACION_MONEDA_RECIBO = MyBase.Columns("COTIZACION_MONEDA_RECIBO")
        End Sub

        Private Sub InitClass()
            Me.columnNUMERO_LOCAL_FACTURA = New Global.System.Data.DataColumn("NUMERO_LOCAL_FACTURA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOCAL_FACTURA)
            Me.columnREGISTRO_FACTURA = New Global.System.Data.DataColumn("REGISTRO_FACTURA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_FACTURA)
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnTIPO_MONEDA = New Global.System.Data.DataColumn("TIPO_MONEDA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_MONEDA)
            Me.columnCOTIZACION_MONEDA_FACTURA = New Global.System.Data.DataColumn("COTIZACION_MONEDA_FACTURA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOTIZACION_MONEDA_FACTURA)
            Me.columnCOTIZACION_MONEDA_RECIBO = New Global.System.Data.DataColumn("COTIZACION_MONEDA_RECIBO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOTIZACION_MONEDA_RECIBO)
        End Sub

        Public Function NewRECIBOS_FACTURASRow() As RECIBOS_FACTURASRow
            Return CType(Me.NewRow, RECIBOS_FACTURASRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RECIBOS_FACTURASRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RECIBOS_FACTURASRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent RECIBOS_FACTURASRowChanged(Me, New RECIBOS_FACTURASRowChangeEvent(CType(e.Row, RECIBOS_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent RECIBOS_FACTURASRowChanging(Me, New RECIBOS_FACTURASRowChangeEvent(CType(e.Row, RECIBOS_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent RECIBOS_FACTURASRowDeleted(Me, New RECIBOS_FACTURASRowChangeEvent(CType(e.Row, RECIBOS_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent RECIBOS_FACTURASRowDeleting(Me, New RECIBOS_FACTURASRowChangeEvent(CType(e.Row, RECIBOS_FACTURASRow), e.Action))
        End Sub

    End Class

    Partial Public Class RECIBOS_FACTURASRow
        Inherits Global.System.Data.DataRow

        Private tableRECIBOS_FACTURAS As RECIBOS_FACTURASDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRECIBOS_FACTURAS = CType(Me.Table, RECIBOS_FACTURASDataTable)
        End Sub

        Public Property NUMERO_LOCAL_FACTURA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_FACTURAS.NUMERO_LOCAL_FACTURAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOCAL_FACTURA' in table 'RECIBOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableRECIBOS_FACTURAS.NUMERO_LOCAL_FACTURAColumn) = value
            End Set
        End Property

        Public Property REGISTRO_FACTURA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_FACTURAS.REGISTRO_FACTURAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_FACTURA' in table 'RECIBOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableRECIBOS_FACTURAS.REGISTRO_FACTURAColumn) = value
            End Set
        End Property

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_FACTURAS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'RECIBOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableRECIBOS_FACTURAS.RENGLONColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_FACTURAS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'RECIBOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableRECIBOS_FACTURAS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_FACTURAS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'RECIBOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableRECIBOS_FACTURAS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property TIPO_MONEDA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_FACTURAS.TIPO_MONEDAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_MONEDA' in table 'RECIBOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableRECIBOS_FACTURAS.TIPO_MONEDAColumn) = value
            End Set
        End Property

        Public Property COTIZACION_MONEDA_FACTURA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_FACTURAS.COTIZACION_MONEDA_FACTURAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COTIZACION_MONEDA_FACTURA' in table 'RECIBOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableRECIBOS_FACTURAS.COTIZACION_MONEDA_FACTURAColumn) = value
            End Set
        End Property

        Public Property COTIZACION_MONEDA_RECIBO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_FACTURAS.COTIZACION_MONEDA_RECIBOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COTIZACION_MONEDA_RECIBO' in table 'RECIBOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableRECIBOS_FACTURAS.COTIZACION_MONEDA_RECIBOColumn) = value
            End Set
        End Property

        Public Function IsNUMERO_LOCAL_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_FACTURAS.NUMERO_LOCAL_FACTURAColumn)
        End Function

        Public Sub SetNUMERO_LOCAL_FACTURANull()
            Me(Me.tableRECIBOS_FACTURAS.NUMERO_LOCAL_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_FACTURAS.REGISTRO_FACTURAColumn)
        End Function

        Public Sub SetREGISTRO_FACTURANull()
            Me(Me.tableRECIBOS_FACTURAS.REGISTRO_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_FACTURAS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableRECIBOS_FACTURAS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_FACTURAS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableRECIBOS_FACTURAS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_FACTURAS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableRECIBOS_FACTURAS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_MONEDANull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_FACTURAS.TIPO_MONEDAColumn)
        End Function

        Public Sub SetTIPO_MONEDANull()
            Me(Me.tableRECIBOS_FACTURAS.TIPO_MONEDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCOTIZACION_MONEDA_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_FACTURAS.COTIZACION_MONEDA_FACTURAColumn)
        End Function

        Public Sub SetCOTIZACION_MONEDA_FACTURANull()
            Me(Me.tableRECIBOS_FACTURAS.COTIZACION_MONEDA_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCOTIZACION_MONEDA_RECIBONull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_FACTURAS.COTIZACION_MONEDA_RECIBOColumn)
        End Function

        Public Sub SetCOTIZACION_MONEDA_RECIBONull()
            Me(Me.tableRECIBOS_FACTURAS.COTIZACION_MONEDA_RECIBOColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class RECIBOS_FACTURASRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As RECIBOS_FACTURASRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As RECIBOS_FACTURASRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As RECIBOS_FACTURASRow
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

    Public Delegate Sub RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEventHandler(ByVal sender As Object, ByVal e As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEvent)

    Partial Public Class RECIBOS_IMPUTACIONES_PAGOS_A_CUENTADataTable
        Inherits Global.System.Data.TypedTableBase(Of RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow)

        Private columnREGISTRO_RECIBO As Global.System.Data.DataColumn
        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA"
            Me.InitClass()
        End Sub

        Public ReadOnly Property REGISTRO_RECIBOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_RECIBO
            End Get
        End Property

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow
            Get
                Return CType(Me.Rows(index), RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow)
            End Get
        End Property

        Public Event RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChanging As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEventHandler
        Public Event RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChanged As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEventHandler
        Public Event RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowDeleting As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEventHandler
        Public Event RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowDeleted As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEventHandler

        Public Overloads Sub AddRECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow(ByVal row As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnREGISTRO_RECIBO = MyBase.Columns("REGISTRO_RECIBO")
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
        End Sub

        Private Sub InitClass()
            Me.columnREGISTRO_RECIBO = New Global.System.Data.DataColumn("REGISTRO_RECIBO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_RECIBO)
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
        End Sub

        Public Function NewRECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow() As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow
            Return CType(Me.NewRow, RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChanged(Me, New RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEvent(CType(e.Row, RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChanging(Me, New RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEvent(CType(e.Row, RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowDeleted(Me, New RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEvent(CType(e.Row, RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowDeleting(Me, New RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEvent(CType(e.Row, RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow), e.Action))
        End Sub

    End Class

    Partial Public Class RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow
        Inherits Global.System.Data.DataRow

        Private tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTADataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA = CType(Me.Table, RECIBOS_IMPUTACIONES_PAGOS_A_CUENTADataTable)
        End Sub

        Public Property REGISTRO_RECIBO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_RECIBOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_RECIBO' in table 'RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_RECIBOColumn) = value
            End Set
        End Property

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.RENGLONColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'RECIBOS_IMPUTACIONES_PAGOS_A_CUENTA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.IMPORTEColumn) = value
            End Set
        End Property

        Public Function IsREGISTRO_RECIBONull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_RECIBOColumn)
        End Function

        Public Sub SetREGISTRO_RECIBONull()
            Me(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.REGISTRO_RECIBOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As RECIBOS_IMPUTACIONES_PAGOS_A_CUENTARow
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

    Public Delegate Sub RECIBOS_OTROS_CONCEPTOSRowChangeEventHandler(ByVal sender As Object, ByVal e As RECIBOS_OTROS_CONCEPTOSRowChangeEvent)

    Partial Public Class RECIBOS_OTROS_CONCEPTOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of RECIBOS_OTROS_CONCEPTOSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnDETALLE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "RECIBOS_OTROS_CONCEPTOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property DETALLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDETALLE
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As RECIBOS_OTROS_CONCEPTOSRow
            Get
                Return CType(Me.Rows(index), RECIBOS_OTROS_CONCEPTOSRow)
            End Get
        End Property

        Public Event RECIBOS_OTROS_CONCEPTOSRowChanging As RECIBOS_OTROS_CONCEPTOSRowChangeEventHandler
        Public Event RECIBOS_OTROS_CONCEPTOSRowChanged As RECIBOS_OTROS_CONCEPTOSRowChangeEventHandler
        Public Event RECIBOS_OTROS_CONCEPTOSRowDeleting As RECIBOS_OTROS_CONCEPTOSRowChangeEventHandler
        Public Event RECIBOS_OTROS_CONCEPTOSRowDeleted As RECIBOS_OTROS_CONCEPTOSRowChangeEventHandler

        Public Overloads Sub AddRECIBOS_OTROS_CONCEPTOSRow(ByVal row As RECIBOS_OTROS_CONCEPTOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnDETALLE = MyBase.Columns("DETALLE")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnDETALLE = New Global.System.Data.DataColumn("DETALLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDETALLE)
        End Sub

        Public Function NewRECIBOS_OTROS_CONCEPTOSRow() As RECIBOS_OTROS_CONCEPTOSRow
            Return CType(Me.NewRow, RECIBOS_OTROS_CONCEPTOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RECIBOS_OTROS_CONCEPTOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RECIBOS_OTROS_CONCEPTOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent RECIBOS_OTROS_CONCEPTOSRowChanged(Me, New RECIBOS_OTROS_CONCEPTOSRowChangeEvent(CType(e.Row, RECIBOS_OTROS_CONCEPTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent RECIBOS_OTROS_CONCEPTOSRowChanging(Me, New RECIBOS_OTROS_CONCEPTOSRowChangeEvent(CType(e.Row, RECIBOS_OTROS_CONCEPTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent RECIBOS_OTROS_CONCEPTOSRowDeleted(Me, New RECIBOS_OTROS_CONCEPTOSRowChangeEvent(CType(e.Row, RECIBOS_OTROS_CONCEPTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent RECIBOS_OTROS_CONCEPTOSRowDeleting(Me, New RECIBOS_OTROS_CONCEPTOSRowChangeEvent(CType(e.Row, RECIBOS_OTROS_CONCEPTOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class RECIBOS_OTROS_CONCEPTOSRow
        Inherits Global.System.Data.DataRow

        Private tableRECIBOS_OTROS_CONCEPTOS As RECIBOS_OTROS_CONCEPTOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRECIBOS_OTROS_CONCEPTOS = CType(Me.Table, RECIBOS_OTROS_CONCEPTOSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_OTROS_CONCEPTOS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'RECIBOS_OTROS_CONCEPTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableRECIBOS_OTROS_CONCEPTOS.RENGLONColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_OTROS_CONCEPTOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'RECIBOS_OTROS_CONCEPTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableRECIBOS_OTROS_CONCEPTOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property DETALLE() As String
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_OTROS_CONCEPTOS.DETALLEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DETALLE' in table 'RECIBOS_OTROS_CONCEPTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableRECIBOS_OTROS_CONCEPTOS.DETALLEColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_OTROS_CONCEPTOS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableRECIBOS_OTROS_CONCEPTOS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_OTROS_CONCEPTOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableRECIBOS_OTROS_CONCEPTOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDETALLENull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_OTROS_CONCEPTOS.DETALLEColumn)
        End Function

        Public Sub SetDETALLENull()
            Me(Me.tableRECIBOS_OTROS_CONCEPTOS.DETALLEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class RECIBOS_OTROS_CONCEPTOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As RECIBOS_OTROS_CONCEPTOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As RECIBOS_OTROS_CONCEPTOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As RECIBOS_OTROS_CONCEPTOSRow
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

    Public Delegate Sub RECIBOS_VALES_COMPRARowChangeEventHandler(ByVal sender As Object, ByVal e As RECIBOS_VALES_COMPRARowChangeEvent)

    Partial Public Class RECIBOS_VALES_COMPRADataTable
        Inherits Global.System.Data.TypedTableBase(Of RECIBOS_VALES_COMPRARow)

        Private columnREGISTRO_VALES_COMPRA As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "RECIBOS_VALES_COMPRA"
            Me.InitClass()
        End Sub

        Public ReadOnly Property REGISTRO_VALES_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_VALES_COMPRA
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As RECIBOS_VALES_COMPRARow
            Get
                Return CType(Me.Rows(index), RECIBOS_VALES_COMPRARow)
            End Get
        End Property

        Public Event RECIBOS_VALES_COMPRARowChanging As RECIBOS_VALES_COMPRARowChangeEventHandler
        Public Event RECIBOS_VALES_COMPRARowChanged As RECIBOS_VALES_COMPRARowChangeEventHandler
        Public Event RECIBOS_VALES_COMPRARowDeleting As RECIBOS_VALES_COMPRARowChangeEventHandler
        Public Event RECIBOS_VALES_COMPRARowDeleted As RECIBOS_VALES_COMPRARowChangeEventHandler

        Public Overloads Sub AddRECIBOS_VALES_COMPRARow(ByVal row As RECIBOS_VALES_COMPRARow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnREGISTRO_VALES_COMPRA = MyBase.Columns("REGISTRO_VALES_COMPRA")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
        End Sub

        Private Sub InitClass()
            Me.columnREGISTRO_VALES_COMPRA = New Global.System.Data.DataColumn("REGISTRO_VALES_COMPRA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_VALES_COMPRA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
        End Sub

        Public Function NewRECIBOS_VALES_COMPRARow() As RECIBOS_VALES_COMPRARow
            Return CType(Me.NewRow, RECIBOS_VALES_COMPRARow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New RECIBOS_VALES_COMPRARow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(RECIBOS_VALES_COMPRARow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent RECIBOS_VALES_COMPRARowChanged(Me, New RECIBOS_VALES_COMPRARowChangeEvent(CType(e.Row, RECIBOS_VALES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent RECIBOS_VALES_COMPRARowChanging(Me, New RECIBOS_VALES_COMPRARowChangeEvent(CType(e.Row, RECIBOS_VALES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent RECIBOS_VALES_COMPRARowDeleted(Me, New RECIBOS_VALES_COMPRARowChangeEvent(CType(e.Row, RECIBOS_VALES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent RECIBOS_VALES_COMPRARowDeleting(Me, New RECIBOS_VALES_COMPRARowChangeEvent(CType(e.Row, RECIBOS_VALES_COMPRARow), e.Action))
        End Sub

    End Class

    Partial Public Class RECIBOS_VALES_COMPRARow
        Inherits Global.System.Data.DataRow

        Private tableRECIBOS_VALES_COMPRA As RECIBOS_VALES_COMPRADataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableRECIBOS_VALES_COMPRA = CType(Me.Table, RECIBOS_VALES_COMPRADataTable)
        End Sub

        Public Property REGISTRO_VALES_COMPRA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_VALES_COMPRA.REGISTRO_VALES_COMPRAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_VALES_COMPRA' in table 'RECIBOS_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableRECIBOS_VALES_COMPRA.REGISTRO_VALES_COMPRAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableRECIBOS_VALES_COMPRA.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'RECIBOS_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableRECIBOS_VALES_COMPRA.IMPORTEColumn) = value
            End Set
        End Property

        Public Function IsREGISTRO_VALES_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_VALES_COMPRA.REGISTRO_VALES_COMPRAColumn)
        End Function

        Public Sub SetREGISTRO_VALES_COMPRANull()
            Me(Me.tableRECIBOS_VALES_COMPRA.REGISTRO_VALES_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableRECIBOS_VALES_COMPRA.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableRECIBOS_VALES_COMPRA.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class RECIBOS_VALES_COMPRARowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As RECIBOS_VALES_COMPRARow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As RECIBOS_VALES_COMPRARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As RECIBOS_VALES_COMPRARow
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
