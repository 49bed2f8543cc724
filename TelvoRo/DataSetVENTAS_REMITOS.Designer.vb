Option Strict Off
Option Explicit On

Partial Public Class DataSetVENTAS_REMITOS
    Inherits Global.System.Data.DataSet

    Private tableVENTAS_REMITOS_ITEMS As VENTAS_REMITOS_ITEMSDataTable
    Private tableVENTAS_REMITOS_FACTURAS As VENTAS_REMITOS_FACTURASDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetVENTAS_REMITOS"
        Me.tableVENTAS_REMITOS_ITEMS = New VENTAS_REMITOS_ITEMSDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_REMITOS_ITEMS)
        Me.tableVENTAS_REMITOS_FACTURAS = New VENTAS_REMITOS_FACTURASDataTable()
        MyBase.Tables.Add(Me.tableVENTAS_REMITOS_FACTURAS)
    End Sub

    Public ReadOnly Property VENTAS_REMITOS_ITEMS() As VENTAS_REMITOS_ITEMSDataTable
        Get
            Return Me.tableVENTAS_REMITOS_ITEMS
        End Get
    End Property

    Public ReadOnly Property VENTAS_REMITOS_FACTURAS() As VENTAS_REMITOS_FACTURASDataTable
        Get
            Return Me.tableVENTAS_REMITOS_FACTURAS
        End Get
    End Property

    Public Delegate Sub VENTAS_REMITOS_ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_REMITOS_ITEMSRowChangeEvent)

    Partial Public Class VENTAS_REMITOS_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_REMITOS_ITEMSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnTIPO_UNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn
        Private columnCANTIDAD_FACTURADO As Global.System.Data.DataColumn
        Private columnCANTIDAD_RECHAZADO As Global.System.Data.DataColumn
        Private columnPRECIO_NETO_COMPRA As Global.System.Data.DataColumn
        Private columnFECHA_PRECIO_COMPRA As Global.System.Data.DataColumn
        Private columnNUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS As Global.System.Data.DataColumn
        Private columnREGISTRO_ASIENTOS_COSTOS_CONCEPTOS As Global.System.Data.DataColumn
        Private columnBULTO As Global.System.Data.DataColumn
        Private columnNUMERO_LOTE As Global.System.Data.DataColumn
        Private columnTIPO_ITEM_STOCK As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_REMITOS_ITEMS"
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

        Public ReadOnly Property CANTIDAD_FACTURADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_FACTURADO
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_RECHAZADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_RECHAZADO
            End Get
        End Property

        Public ReadOnly Property PRECIO_NETO_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPRECIO_NETO_COMPRA
            End Get
        End Property

        Public ReadOnly Property FECHA_PRECIO_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_PRECIO_COMPRA
            End Get
        End Property

        Public ReadOnly Property NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOSColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_REMITOS_ITEMSRow
            Get
                Return CType(Me.Rows(index), VENTAS_REMITOS_ITEMSRow)
            End Get
        End Property

        Public Event VENTAS_REMITOS_ITEMSRowChanging As VENTAS_REMITOS_ITEMSRowChangeEventHandler
        Public Event VENTAS_REMITOS_ITEMSRowChanged As VENTAS_REMITOS_ITEMSRowChangeEventHandler
        Public Event VENTAS_REMITOS_ITEMSRowDeleting As VENTAS_REMITOS_ITEMSRowChangeEventHandler
        Public Event VENTAS_REMITOS_ITEMSRowDeleted As VENTAS_REMITOS_ITEMSRowChangeEventHandler

        Public Overloads Sub AddVENTAS_REMITOS_ITEMSRow(ByVal row As VENTAS_REMITOS_ITEMSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnTIPO_UNIDAD_MEDIDA = MyBase.Columns("TIPO_UNIDAD_MEDIDA")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnCANTIDAD_FACTURADO = MyBase.Columns("CANTIDAD_FACTURADO")
            Me.columnCANTIDAD_RECHAZADO = MyBase.Columns("CANTIDAD_RECHAZADO")
            Me.columnPRECIO_NETO_COMPRA = MyBase.Columns("PRECIO_NETO_COMPRA")
            Me.columnFECHA_PRECIO_COMPRA = MyBase.Columns("FECHA_PRECIO_COMPRA")
            Me.columnNUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = MyBase.Columns("NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS")
            Me.columnREGISTRO_ASIENTOS_COSTOS_CONCEPTOS = MyBase.Columns("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS")
            Me.columnBULTO = MyBase.Columns("BULTO")
            Me.columnNUMERO_LOTE = MyBase.Columns("NUMERO_LOTE")
            Me.columnTIPO_ITEM_STOCK = MyBase.Columns("TIPO_ITEM_STOCK")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnTIPO_UNIDAD_MEDIDA = New Global.System.Data.DataColumn("TIPO_UNIDAD_MEDIDA", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_UNIDAD_MEDIDA)
            Me.columnUNIDAD_MEDIDA = New Global.System.Data.DataColumn("UNIDAD_MEDIDA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIDAD_MEDIDA)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
            Me.columnCANTIDAD_FACTURADO = New Global.System.Data.DataColumn("CANTIDAD_FACTURADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_FACTURADO)
            Me.columnCANTIDAD_RECHAZADO = New Global.System.Data.DataColumn("CANTIDAD_RECHAZADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_RECHAZADO)
            Me.columnPRECIO_NETO_COMPRA = New Global.System.Data.DataColumn("PRECIO_NETO_COMPRA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO_NETO_COMPRA)
            Me.columnFECHA_PRECIO_COMPRA = New Global.System.Data.DataColumn("FECHA_PRECIO_COMPRA", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_PRECIO_COMPRA)
            Me.columnNUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = New Global.System.Data.DataColumn("NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS)
            Me.columnREGISTRO_ASIENTOS_COSTOS_CONCEPTOS = New Global.System.Data.DataColumn("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
            Me.columnBULTO = New Global.System.Data.DataColumn("BULTO", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBULTO)
            Me.columnNUMERO_LOTE = New Global.System.Data.DataColumn("NUMERO_LOTE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOTE)
            Me.columnTIPO_ITEM_STOCK = New Global.System.Data.DataColumn("TIPO_ITEM_STOCK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_ITEM_STOCK)
        End Sub

        Public Function NewVENTAS_REMITOS_ITEMSRow() As VENTAS_REMITOS_ITEMSRow
            Return CType(Me.NewRow, VENTAS_REMITOS_ITEMSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_REMITOS_ITEMSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_REMITOS_ITEMSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_REMITOS_ITEMSRowChanged(Me, New VENTAS_REMITOS_ITEMSRowChangeEvent(CType(e.Row, VENTAS_REMITOS_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_REMITOS_ITEMSRowChanging(Me, New VENTAS_REMITOS_ITEMSRowChangeEvent(CType(e.Row, VENTAS_REMITOS_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_REMITOS_ITEMSRowDeleted(Me, New VENTAS_REMITOS_ITEMSRowChangeEvent(CType(e.Row, VENTAS_REMITOS_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_REMITOS_ITEMSRowDeleting(Me, New VENTAS_REMITOS_ITEMSRowChangeEvent(CType(e.Row, VENTAS_REMITOS_ITEMSRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_REMITOS_ITEMSRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_REMITOS_ITEMS As VENTAS_REMITOS_ITEMSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_REMITOS_ITEMS = CType(Me.Table, VENTAS_REMITOS_ITEMSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_REMITOS_ITEMS.RENGLONColumn) = value
            End Set
        End Property

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_REMITOS_ITEMS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_REMITOS_ITEMS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property TIPO_UNIDAD_MEDIDA() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_UNIDAD_MEDIDA' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_REMITOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_REMITOS_ITEMS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_REMITOS_ITEMS.CANTIDADColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_FACTURADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.CANTIDAD_FACTURADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_FACTURADO' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_REMITOS_ITEMS.CANTIDAD_FACTURADOColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_RECHAZADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.CANTIDAD_RECHAZADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_RECHAZADO' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_REMITOS_ITEMS.CANTIDAD_RECHAZADOColumn) = value
            End Set
        End Property

        Public Property PRECIO_NETO_COMPRA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.PRECIO_NETO_COMPRAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO_NETO_COMPRA' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_REMITOS_ITEMS.PRECIO_NETO_COMPRAColumn) = value
            End Set
        End Property

        Public Property FECHA_PRECIO_COMPRA() As Date
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.FECHA_PRECIO_COMPRAColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_PRECIO_COMPRA' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableVENTAS_REMITOS_ITEMS.FECHA_PRECIO_COMPRAColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOSColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_REMITOS_ITEMS.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOSColumn) = value
            End Set
        End Property

        Public Property REGISTRO_ASIENTOS_COSTOS_CONCEPTOS() As Integer
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_ASIENTOS_COSTOS_CONCEPTOS' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableVENTAS_REMITOS_ITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn) = value
            End Set
        End Property

        Public Property BULTO() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.BULTOColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BULTO' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableVENTAS_REMITOS_ITEMS.BULTOColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOTE() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.NUMERO_LOTEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOTE' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_REMITOS_ITEMS.NUMERO_LOTEColumn) = value
            End Set
        End Property

        Public Property TIPO_ITEM_STOCK() As String
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_ITEMS.TIPO_ITEM_STOCKColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ITEM_STOCK' in table 'VENTAS_REMITOS_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableVENTAS_REMITOS_ITEMS.TIPO_ITEM_STOCKColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_UNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetTIPO_UNIDAD_MEDIDANull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.TIPO_UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_FACTURADONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.CANTIDAD_FACTURADOColumn)
        End Function

        Public Sub SetCANTIDAD_FACTURADONull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.CANTIDAD_FACTURADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_RECHAZADONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.CANTIDAD_RECHAZADOColumn)
        End Function

        Public Sub SetCANTIDAD_RECHAZADONull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.CANTIDAD_RECHAZADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIO_NETO_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.PRECIO_NETO_COMPRAColumn)
        End Function

        Public Sub SetPRECIO_NETO_COMPRANull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.PRECIO_NETO_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_PRECIO_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.FECHA_PRECIO_COMPRAColumn)
        End Function

        Public Sub SetFECHA_PRECIO_COMPRANull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.FECHA_PRECIO_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOSNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOSColumn)
        End Function

        Public Sub SetNUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOSNull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOSColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn)
        End Function

        Public Sub SetREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBULTONull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.BULTOColumn)
        End Function

        Public Sub SetBULTONull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.BULTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOTENull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.NUMERO_LOTEColumn)
        End Function

        Public Sub SetNUMERO_LOTENull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.NUMERO_LOTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_ITEM_STOCKNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_ITEMS.TIPO_ITEM_STOCKColumn)
        End Function

        Public Sub SetTIPO_ITEM_STOCKNull()
            Me(Me.tableVENTAS_REMITOS_ITEMS.TIPO_ITEM_STOCKColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_REMITOS_ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_REMITOS_ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_REMITOS_ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_REMITOS_ITEMSRow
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

    Public Delegate Sub VENTAS_REMITOS_FACTURASRowChangeEventHandler(ByVal sender As Object, ByVal e As VENTAS_REMITOS_FACTURASRowChangeEvent)

    Partial Public Class VENTAS_REMITOS_FACTURASDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_REMITOS_FACTURASRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnNUMERO_LOCAL_FACTURA As Global.System.Data.DataColumn
        Private columnREGISTRO_FACTURA As Global.System.Data.DataColumn
        Private columnRENGLON_FACTURA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "VENTAS_REMITOS_FACTURAS"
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As VENTAS_REMITOS_FACTURASRow
            Get
                Return CType(Me.Rows(index), VENTAS_REMITOS_FACTURASRow)
            End Get
        End Property

        Public Event VENTAS_REMITOS_FACTURASRowChanging As VENTAS_REMITOS_FACTURASRowChangeEventHandler
        Public Event VENTAS_REMITOS_FACTURASRowChanged As VENTAS_REMITOS_FACTURASRowChangeEventHandler
        Public Event VENTAS_REMITOS_FACTURASRowDeleting As VENTAS_REMITOS_FACTURASRowChangeEventHandler
        Public Event VENTAS_REMITOS_FACTURASRowDeleted As VENTAS_REMITOS_FACTURASRowChangeEventHandler

        Public Overloads Sub AddVENTAS_REMITOS_FACTURASRow(ByVal row As VENTAS_REMITOS_FACTURASRow)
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

        Public Function NewVENTAS_REMITOS_FACTURASRow() As VENTAS_REMITOS_FACTURASRow
            Return CType(Me.NewRow, VENTAS_REMITOS_FACTURASRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_REMITOS_FACTURASRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_REMITOS_FACTURASRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_REMITOS_FACTURASRowChanged(Me, New VENTAS_REMITOS_FACTURASRowChangeEvent(CType(e.Row, VENTAS_REMITOS_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_REMITOS_FACTURASRowChanging(Me, New VENTAS_REMITOS_FACTURASRowChangeEvent(CType(e.Row, VENTAS_REMITOS_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_REMITOS_FACTURASRowDeleted(Me, New VENTAS_REMITOS_FACTURASRowChangeEvent(CType(e.Row, VENTAS_REMITOS_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_REMITOS_FACTURASRowDeleting(Me, New VENTAS_REMITOS_FACTURASRowChangeEvent(CType(e.Row, VENTAS_REMITOS_FACTURASRow), e.Action))
        End Sub

    End Class

    Partial Public Class VENTAS_REMITOS_FACTURASRow
        Inherits Global.System.Data.DataRow

        Private tableVENTAS_REMITOS_FACTURAS As VENTAS_REMITOS_FACTURASDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableVENTAS_REMITOS_FACTURAS = CType(Me.Table, VENTAS_REMITOS_FACTURASDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_FACTURAS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'VENTAS_REMITOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_REMITOS_FACTURAS.RENGLONColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOCAL_FACTURA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_FACTURAS.NUMERO_LOCAL_FACTURAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOCAL_FACTURA' in table 'VENTAS_REMITOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableVENTAS_REMITOS_FACTURAS.NUMERO_LOCAL_FACTURAColumn) = value
            End Set
        End Property

        Public Property REGISTRO_FACTURA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_FACTURAS.REGISTRO_FACTURAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_FACTURA' in table 'VENTAS_REMITOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableVENTAS_REMITOS_FACTURAS.REGISTRO_FACTURAColumn) = value
            End Set
        End Property

        Public Property RENGLON_FACTURA() As Short
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_FACTURAS.RENGLON_FACTURAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_FACTURA' in table 'VENTAS_REMITOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableVENTAS_REMITOS_FACTURAS.RENGLON_FACTURAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableVENTAS_REMITOS_FACTURAS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'VENTAS_REMITOS_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableVENTAS_REMITOS_FACTURAS.CANTIDADColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_FACTURAS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableVENTAS_REMITOS_FACTURAS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOCAL_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_FACTURAS.NUMERO_LOCAL_FACTURAColumn)
        End Function

        Public Sub SetNUMERO_LOCAL_FACTURANull()
            Me(Me.tableVENTAS_REMITOS_FACTURAS.NUMERO_LOCAL_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_FACTURAS.REGISTRO_FACTURAColumn)
        End Function

        Public Sub SetREGISTRO_FACTURANull()
            Me(Me.tableVENTAS_REMITOS_FACTURAS.REGISTRO_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_FACTURAS.RENGLON_FACTURAColumn)
        End Function

        Public Sub SetRENGLON_FACTURANull()
            Me(Me.tableVENTAS_REMITOS_FACTURAS.RENGLON_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableVENTAS_REMITOS_FACTURAS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableVENTAS_REMITOS_FACTURAS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class VENTAS_REMITOS_FACTURASRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As VENTAS_REMITOS_FACTURASRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As VENTAS_REMITOS_FACTURASRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As VENTAS_REMITOS_FACTURASRow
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
