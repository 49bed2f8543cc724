Option Strict Off
Option Explicit On

Partial Public Class DataSetASIENTOS_STOCK
    Inherits Global.System.Data.DataSet

    Private tableASIENTOS_STOCK_ITEMS As ASIENTOS_STOCK_ITEMSDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetASIENTOS_STOCK"
        Me.tableASIENTOS_STOCK_ITEMS = New ASIENTOS_STOCK_ITEMSDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_STOCK_ITEMS)
    End Sub

    Public ReadOnly Property ASIENTOS_STOCK_ITEMS() As ASIENTOS_STOCK_ITEMSDataTable
        Get
            Return Me.tableASIENTOS_STOCK_ITEMS
        End Get
    End Property

    Public Delegate Sub ASIENTOS_STOCK_ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_STOCK_ITEMSRowChangeEvent)

    Partial Public Class ASIENTOS_STOCK_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_STOCK_ITEMSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnNUMERO_ALMACEN As Global.System.Data.DataColumn
        Private columnTIPO_ITEM_STOCK As Global.System.Data.DataColumn
        Private columnCANTIDAD_INGRESO As Global.System.Data.DataColumn
        Private columnCANTIDAD_EGRESO As Global.System.Data.DataColumn
        Private columnPRECIO_COMPRA As Global.System.Data.DataColumn
        Private columnFECHA_PRECIO_COMPRA As Global.System.Data.DataColumn
        Private columnNUMERO_LOTE As Global.System.Data.DataColumn
        Private columnNUMERO_PROVEEDOR As Global.System.Data.DataColumn
        Private columnOBSERVACIONES As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_STOCK_ITEMS"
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

        Public ReadOnly Property UNIDAD_MEDIDAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUNIDAD_MEDIDA
            End Get
        End Property

        Public ReadOnly Property NUMERO_ALMACENColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_ALMACEN
            End Get
        End Property

        Public ReadOnly Property TIPO_ITEM_STOCKColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_ITEM_STOCK
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_INGRESOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_INGRESO
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_EGRESOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_EGRESO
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

        Public ReadOnly Property NUMERO_LOTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_LOTE
            End Get
        End Property

        Public ReadOnly Property NUMERO_PROVEEDORColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_PROVEEDOR
            End Get
        End Property

        Public ReadOnly Property OBSERVACIONESColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOBSERVACIONES
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_STOCK_ITEMSRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_STOCK_ITEMSRow)
            End Get
        End Property

        Public Event ASIENTOS_STOCK_ITEMSRowChanging As ASIENTOS_STOCK_ITEMSRowChangeEventHandler
        Public Event ASIENTOS_STOCK_ITEMSRowChanged As ASIENTOS_STOCK_ITEMSRowChangeEventHandler
        Public Event ASIENTOS_STOCK_ITEMSRowDeleting As ASIENTOS_STOCK_ITEMSRowChangeEventHandler
        Public Event ASIENTOS_STOCK_ITEMSRowDeleted As ASIENTOS_STOCK_ITEMSRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_STOCK_ITEMSRow(ByVal row As ASIENTOS_STOCK_ITEMSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnNUMERO_ALMACEN = MyBase.Columns("NUMERO_ALMACEN")
            Me.columnTIPO_ITEM_STOCK = MyBase.Columns("TIPO_ITEM_STOCK")
            Me.columnCANTIDAD_INGRESO = MyBase.Columns("CANTIDAD_INGRESO")
            Me.columnCANTIDAD_EGRESO = MyBase.Columns("CANTIDAD_EGRESO")
            Me.columnPRECIO_COMPRA = MyBase.Columns("PRECIO_COMPRA")
            Me.columnFECHA_PRECIO_COMPRA = MyBase.Columns("FECHA_PRECIO_COMPRA")
            Me.columnNUMERO_LOTE = MyBase.Columns("NUMERO_LOTE")
            Me.columnNUMERO_PROVEEDOR = MyBase.Columns("NUMERO_PROVEEDOR")
            Me.columnOBSERVACIONES = MyBase.Columns("OBSERVACIONES")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnUNIDAD_MEDIDA = New Global.System.Data.DataColumn("UNIDAD_MEDIDA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIDAD_MEDIDA)
            Me.columnNUMERO_ALMACEN = New Global.System.Data.DataColumn("NUMERO_ALMACEN", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_ALMACEN)
            Me.columnTIPO_ITEM_STOCK = New Global.System.Data.DataColumn("TIPO_ITEM_STOCK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_ITEM_STOCK)
            Me.columnTIPO_ITEM_STOCK.DefaultValue = CType("", String)
            Me.columnCANTIDAD_INGRESO = New Global.System.Data.DataColumn("CANTIDAD_INGRESO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_INGRESO)
            Me.columnCANTIDAD_EGRESO = New Global.System.Data.DataColumn("CANTIDAD_EGRESO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_EGRESO)
            Me.columnPRECIO_COMPRA = New Global.System.Data.DataColumn("PRECIO_COMPRA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO_COMPRA)
            Me.columnFECHA_PRECIO_COMPRA = New Global.System.Data.DataColumn("FECHA_PRECIO_COMPRA", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_PRECIO_COMPRA)
            Me.columnNUMERO_LOTE = New Global.System.Data.DataColumn("NUMERO_LOTE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOTE)
            Me.columnNUMERO_LOTE.DefaultValue = CType("", String)
            Me.columnNUMERO_PROVEEDOR = New Global.System.Data.DataColumn("NUMERO_PROVEEDOR", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_PROVEEDOR)
            Me.columnNUMERO_PROVEEDOR.DefaultValue = CType(-2147483648, Integer)
            Me.columnOBSERVACIONES = New Global.System.Data.DataColumn("OBSERVACIONES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSERVACIONES)
        End Sub

        Public Function NewASIENTOS_STOCK_ITEMSRow() As ASIENTOS_STOCK_ITEMSRow
            Return CType(Me.NewRow, ASIENTOS_STOCK_ITEMSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_STOCK_ITEMSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_STOCK_ITEMSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_STOCK_ITEMSRowChanged(Me, New ASIENTOS_STOCK_ITEMSRowChangeEvent(CType(e.Row, ASIENTOS_STOCK_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_STOCK_ITEMSRowChanging(Me, New ASIENTOS_STOCK_ITEMSRowChangeEvent(CType(e.Row, ASIENTOS_STOCK_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_STOCK_ITEMSRowDeleted(Me, New ASIENTOS_STOCK_ITEMSRowChangeEvent(CType(e.Row, ASIENTOS_STOCK_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_STOCK_ITEMSRowDeleting(Me, New ASIENTOS_STOCK_ITEMSRowChangeEvent(CType(e.Row, ASIENTOS_STOCK_ITEMSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_STOCK_ITEMSRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_STOCK_ITEMS As ASIENTOS_STOCK_ITEMSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_STOCK_ITEMS = CType(Me.Table, ASIENTOS_STOCK_ITEMSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_STOCK_ITEMS.RENGLONColumn) = value
            End Set
        End Property

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_STOCK_ITEMS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_STOCK_ITEMS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property NUMERO_ALMACEN() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_ALMACENColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_ALMACEN' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_ALMACENColumn) = value
            End Set
        End Property

        Public Property TIPO_ITEM_STOCK() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCKColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ITEM_STOCK' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCKColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_INGRESO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_INGRESO' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESOColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_EGRESO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_EGRESO' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESOColumn) = value
            End Set
        End Property

        Public Property PRECIO_COMPRA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.PRECIO_COMPRAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO_COMPRA' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_STOCK_ITEMS.PRECIO_COMPRAColumn) = value
            End Set
        End Property

        Public Property FECHA_PRECIO_COMPRA() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRAColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_PRECIO_COMPRA' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRAColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOTE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_LOTEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOTE' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_LOTEColumn) = value
            End Set
        End Property

        Public Property NUMERO_PROVEEDOR() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDORColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_PROVEEDOR' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDORColumn) = value
            End Set
        End Property

        Public Property OBSERVACIONES() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_STOCK_ITEMS.OBSERVACIONESColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSERVACIONES' in table 'ASIENTOS_STOCK_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_STOCK_ITEMS.OBSERVACIONESColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_ALMACENNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_ALMACENColumn)
        End Function

        Public Sub SetNUMERO_ALMACENNull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_ALMACENColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_ITEM_STOCKNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCKColumn)
        End Function

        Public Sub SetTIPO_ITEM_STOCKNull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCKColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_INGRESONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESOColumn)
        End Function

        Public Sub SetCANTIDAD_INGRESONull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_EGRESONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESOColumn)
        End Function

        Public Sub SetCANTIDAD_EGRESONull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIO_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.PRECIO_COMPRAColumn)
        End Function

        Public Sub SetPRECIO_COMPRANull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.PRECIO_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_PRECIO_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRAColumn)
        End Function

        Public Sub SetFECHA_PRECIO_COMPRANull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_LOTEColumn)
        End Function

        Public Sub SetNUMERO_LOTENull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_LOTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_PROVEEDORNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDORColumn)
        End Function

        Public Sub SetNUMERO_PROVEEDORNull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDORColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsOBSERVACIONESNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_STOCK_ITEMS.OBSERVACIONESColumn)
        End Function

        Public Sub SetOBSERVACIONESNull()
            Me(Me.tableASIENTOS_STOCK_ITEMS.OBSERVACIONESColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_STOCK_ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_STOCK_ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_STOCK_ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_STOCK_ITEMSRow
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
