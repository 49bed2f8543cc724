Option Strict Off
Option Explicit On

Partial Public Class DataSetCOMPRAS_RECEPCION
    Inherits Global.System.Data.DataSet

    Private tableCOMPRAS_RECEPCION_ITEMS As COMPRAS_RECEPCION_ITEMSDataTable
    Private tableCOMPRAS_RECEPCION_ORDENES_COMPRA As COMPRAS_RECEPCION_ORDENES_COMPRADataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetCOMPRAS_RECEPCION"
        Me.tableCOMPRAS_RECEPCION_ITEMS = New COMPRAS_RECEPCION_ITEMSDataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_RECEPCION_ITEMS)
        Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA = New COMPRAS_RECEPCION_ORDENES_COMPRADataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA)
    End Sub

    Public ReadOnly Property COMPRAS_RECEPCION_ITEMS() As COMPRAS_RECEPCION_ITEMSDataTable
        Get
            Return Me.tableCOMPRAS_RECEPCION_ITEMS
        End Get
    End Property

    Public ReadOnly Property COMPRAS_RECEPCION_ORDENES_COMPRA() As COMPRAS_RECEPCION_ORDENES_COMPRADataTable
        Get
            Return Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA
        End Get
    End Property

    Public Delegate Sub COMPRAS_RECEPCION_ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_RECEPCION_ITEMSRowChangeEvent)

    Partial Public Class COMPRAS_RECEPCION_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_RECEPCION_ITEMSRow)

        Private columnTIPO_CONCEPTO As Global.System.Data.DataColumn
        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnCODIGO_BARRAS As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA_COMPRA As Global.System.Data.DataColumn
        Private columnCOEFICIENTE_UNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnCANTIDAD_ACEPTADO As Global.System.Data.DataColumn
        Private columnCANTIDAD_RECHAZADO As Global.System.Data.DataColumn
        Private columnCANTIDAD_FACTURADO As Global.System.Data.DataColumn
        Private columnBULTO As Global.System.Data.DataColumn
        Private columnLETRA_FACTURA As Global.System.Data.DataColumn
        Private columnNUMERO1_FACTURA As Global.System.Data.DataColumn
        Private columnNUMERO2_FACTURA As Global.System.Data.DataColumn
        Private columnOBSERVACIONES As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "COMPRAS_RECEPCION_ITEMS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property TIPO_CONCEPTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CONCEPTO
            End Get
        End Property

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

        Public ReadOnly Property CODIGO_BARRASColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_BARRAS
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

        Public ReadOnly Property CANTIDAD_ACEPTADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_ACEPTADO
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_RECHAZADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_RECHAZADO
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_FACTURADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_FACTURADO
            End Get
        End Property

        Public ReadOnly Property BULTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBULTO
            End Get
        End Property

        Public ReadOnly Property LETRA_FACTURAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLETRA_FACTURA
            End Get
        End Property

        Public ReadOnly Property NUMERO1_FACTURAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO1_FACTURA
            End Get
        End Property

        Public ReadOnly Property NUMERO2_FACTURAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO2_FACTURA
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As COMPRAS_RECEPCION_ITEMSRow
            Get
                Return CType(Me.Rows(index), COMPRAS_RECEPCION_ITEMSRow)
            End Get
        End Property

        Public Event COMPRAS_RECEPCION_ITEMSRowChanging As COMPRAS_RECEPCION_ITEMSRowChangeEventHandler
        Public Event COMPRAS_RECEPCION_ITEMSRowChanged As COMPRAS_RECEPCION_ITEMSRowChangeEventHandler
        Public Event COMPRAS_RECEPCION_ITEMSRowDeleting As COMPRAS_RECEPCION_ITEMSRowChangeEventHandler
        Public Event COMPRAS_RECEPCION_ITEMSRowDeleted As COMPRAS_RECEPCION_ITEMSRowChangeEventHandler

        Public Overloads Sub AddCOMPRAS_RECEPCION_ITEMSRow(ByVal row As COMPRAS_RECEPCION_ITEMSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnTIPO_CONCEPTO = MyBase.Columns("TIPO_CONCEPTO")
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnCODIGO_BARRAS = MyBase.Columns("CODIGO_BARRAS")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnUNIDAD_MEDIDA_COMPRA = MyBase.Columns("UNIDAD_MEDIDA_COMPRA")
            Me.columnCOEFICIENTE_UNIDAD_MEDIDA = MyBase.Columns("COEFICIENTE_UNIDAD_MEDIDA")
            Me.columnCANTIDAD_ACEPTADO = MyBase.Columns("CANTIDAD_ACEPTADO")
            Me.columnCANTIDAD_RECHAZADO = MyBase.Columns("CANTIDAD_RECHAZADO")
            Me.columnCANTIDAD_FACTURADO = MyBase.Columns("CANTIDAD_FACTURADO")
            Me.columnBULTO = MyBase.Columns("BULTO")
            Me.columnLETRA_FACTURA = MyBase.Columns("LETRA_FACTURA")
            Me.columnNUMERO1_FACTURA = MyBase.Columns("NUMERO1_FACTURA")
            Me.columnNUMERO2_FACTURA = MyBase.Columns("NUMERO2_FACTURA")
            Me.columnOBSERVACIONES = MyBase.Columns("OBSERVACIONES")
        End Sub

        Private Sub InitClass()
            Me.columnTIPO_CONCEPTO = New Global.System.Data.DataColumn("TIPO_CONCEPTO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CONCEPTO)
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnCODIGO_BARRAS = New Global.System.Data.DataColumn("CODIGO_BARRAS", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_BARRAS)
            Me.columnUNIDAD_MEDIDA = New Global.System.Data.DataColumn("UNIDAD_MEDIDA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIDAD_MEDIDA)
            Me.columnUNIDAD_MEDIDA_COMPRA = New Global.System.Data.DataColumn("UNIDAD_MEDIDA_COMPRA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIDAD_MEDIDA_COMPRA)
            Me.columnCOEFICIENTE_UNIDAD_MEDIDA = New Global.System.Data.DataColumn("COEFICIENTE_UNIDAD_MEDIDA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOEFICIENTE_UNIDAD_MEDIDA)
            Me.columnCANTIDAD_ACEPTADO = New Global.System.Data.DataColumn("CANTIDAD_ACEPTADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_ACEPTADO)
            Me.columnCANTIDAD_RECHAZADO = New Global.System.Data.DataColumn("CANTIDAD_RECHAZADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_RECHAZADO)
            Me.columnCANTIDAD_FACTURADO = New Global.System.Data.DataColumn("CANTIDAD_FACTURADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_FACTURADO)
            Me.columnBULTO = New Global.System.Data.DataColumn("BULTO", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBULTO)
            Me.columnLETRA_FACTURA = New Global.System.Data.DataColumn("LETRA_FACTURA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLETRA_FACTURA)
            Me.columnNUMERO1_FACTURA = New Global.System.Data.DataColumn("NUMERO1_FACTURA", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO1_FACTURA)
            Me.columnNUMERO2_FACTURA = New Global.System.Data.DataColumn("NUMERO2_FACTURA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO2_FACTURA)
            Me.columnOBSERVACIONES = New Global.System.Data.DataColumn("OBSERVACIONES", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOBSERVACIONES)
        End Sub

        Public Function NewCOMPRAS_RECEPCION_ITEMSRow() As COMPRAS_RECEPCION_ITEMSRow
            Return CType(Me.NewRow, COMPRAS_RECEPCION_ITEMSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COMPRAS_RECEPCION_ITEMSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COMPRAS_RECEPCION_ITEMSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COMPRAS_RECEPCION_ITEMSRowChanged(Me, New COMPRAS_RECEPCION_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_RECEPCION_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COMPRAS_RECEPCION_ITEMSRowChanging(Me, New COMPRAS_RECEPCION_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_RECEPCION_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent COMPRAS_RECEPCION_ITEMSRowDeleted(Me, New COMPRAS_RECEPCION_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_RECEPCION_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent COMPRAS_RECEPCION_ITEMSRowDeleting(Me, New COMPRAS_RECEPCION_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_RECEPCION_ITEMSRow), e.Action))
        End Sub

    End Class

    Partial Public Class COMPRAS_RECEPCION_ITEMSRow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_RECEPCION_ITEMS As COMPRAS_RECEPCION_ITEMSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_RECEPCION_ITEMS = CType(Me.Table, COMPRAS_RECEPCION_ITEMSDataTable)
        End Sub

        Public Property TIPO_CONCEPTO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.TIPO_CONCEPTOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CONCEPTO' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.TIPO_CONCEPTOColumn) = value
            End Set
        End Property

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.RENGLONColumn) = value
            End Set
        End Property

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property CODIGO_BARRAS() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CODIGO_BARRASColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_BARRAS' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CODIGO_BARRASColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA_COMPRA() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.UNIDAD_MEDIDA_COMPRAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA_COMPRA' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.UNIDAD_MEDIDA_COMPRAColumn) = value
            End Set
        End Property

        Public Property COEFICIENTE_UNIDAD_MEDIDA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.COEFICIENTE_UNIDAD_MEDIDAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COEFICIENTE_UNIDAD_MEDIDA' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.COEFICIENTE_UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_ACEPTADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_ACEPTADO' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADOColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_RECHAZADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_RECHAZADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_RECHAZADO' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_RECHAZADOColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_FACTURADO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_FACTURADOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_FACTURADO' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_FACTURADOColumn) = value
            End Set
        End Property

        Public Property BULTO() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.BULTOColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BULTO' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.BULTOColumn) = value
            End Set
        End Property

        Public Property LETRA_FACTURA() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.LETRA_FACTURAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'LETRA_FACTURA' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.LETRA_FACTURAColumn) = value
            End Set
        End Property

        Public Property NUMERO1_FACTURA() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.NUMERO1_FACTURAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO1_FACTURA' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.NUMERO1_FACTURAColumn) = value
            End Set
        End Property

        Public Property NUMERO2_FACTURA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.NUMERO2_FACTURAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO2_FACTURA' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.NUMERO2_FACTURAColumn) = value
            End Set
        End Property

        Public Property OBSERVACIONES() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ITEMS.OBSERVACIONESColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OBSERVACIONES' in table 'COMPRAS_RECEPCION_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_RECEPCION_ITEMS.OBSERVACIONESColumn) = value
            End Set
        End Property

        Public Function IsTIPO_CONCEPTONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.TIPO_CONCEPTOColumn)
        End Function

        Public Sub SetTIPO_CONCEPTONull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.TIPO_CONCEPTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_BARRASNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.CODIGO_BARRASColumn)
        End Function

        Public Sub SetCODIGO_BARRASNull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CODIGO_BARRASColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDA_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.UNIDAD_MEDIDA_COMPRAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDA_COMPRANull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.UNIDAD_MEDIDA_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCOEFICIENTE_UNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.COEFICIENTE_UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetCOEFICIENTE_UNIDAD_MEDIDANull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.COEFICIENTE_UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_ACEPTADONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADOColumn)
        End Function

        Public Sub SetCANTIDAD_ACEPTADONull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_RECHAZADONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_RECHAZADOColumn)
        End Function

        Public Sub SetCANTIDAD_RECHAZADONull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_RECHAZADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_FACTURADONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_FACTURADOColumn)
        End Function

        Public Sub SetCANTIDAD_FACTURADONull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.CANTIDAD_FACTURADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBULTONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.BULTOColumn)
        End Function

        Public Sub SetBULTONull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.BULTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsLETRA_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.LETRA_FACTURAColumn)
        End Function

        Public Sub SetLETRA_FACTURANull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.LETRA_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO1_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.NUMERO1_FACTURAColumn)
        End Function

        Public Sub SetNUMERO1_FACTURANull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.NUMERO1_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO2_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.NUMERO2_FACTURAColumn)
        End Function

        Public Sub SetNUMERO2_FACTURANull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.NUMERO2_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsOBSERVACIONESNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ITEMS.OBSERVACIONESColumn)
        End Function

        Public Sub SetOBSERVACIONESNull()
            Me(Me.tableCOMPRAS_RECEPCION_ITEMS.OBSERVACIONESColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_RECEPCION_ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_RECEPCION_ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_RECEPCION_ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_RECEPCION_ITEMSRow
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

    Public Delegate Sub COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEvent)

    Partial Public Class COMPRAS_RECEPCION_ORDENES_COMPRADataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_RECEPCION_ORDENES_COMPRARow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnREGISTRO_ORDEN_COMPRA As Global.System.Data.DataColumn
        Private columnRENGLON_ORDEN_COMPRA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "COMPRAS_RECEPCION_ORDENES_COMPRA"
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As COMPRAS_RECEPCION_ORDENES_COMPRARow
            Get
                Return CType(Me.Rows(index), COMPRAS_RECEPCION_ORDENES_COMPRARow)
            End Get
        End Property

        Public Event COMPRAS_RECEPCION_ORDENES_COMPRARowChanging As COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEventHandler
        Public Event COMPRAS_RECEPCION_ORDENES_COMPRARowChanged As COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEventHandler
        Public Event COMPRAS_RECEPCION_ORDENES_COMPRARowDeleting As COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEventHandler
        Public Event COMPRAS_RECEPCION_ORDENES_COMPRARowDeleted As COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEventHandler

        Public Overloads Sub AddCOMPRAS_RECEPCION_ORDENES_COMPRARow(ByVal row As COMPRAS_RECEPCION_ORDENES_COMPRARow)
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

        Public Function NewCOMPRAS_RECEPCION_ORDENES_COMPRARow() As COMPRAS_RECEPCION_ORDENES_COMPRARow
            Return CType(Me.NewRow, COMPRAS_RECEPCION_ORDENES_COMPRARow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COMPRAS_RECEPCION_ORDENES_COMPRARow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COMPRAS_RECEPCION_ORDENES_COMPRARow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COMPRAS_RECEPCION_ORDENES_COMPRARowChanged(Me, New COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEvent(CType(e.Row, COMPRAS_RECEPCION_ORDENES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COMPRAS_RECEPCION_ORDENES_COMPRARowChanging(Me, New COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEvent(CType(e.Row, COMPRAS_RECEPCION_ORDENES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent COMPRAS_RECEPCION_ORDENES_COMPRARowDeleted(Me, New COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEvent(CType(e.Row, COMPRAS_RECEPCION_ORDENES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent COMPRAS_RECEPCION_ORDENES_COMPRARowDeleting(Me, New COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEvent(CType(e.Row, COMPRAS_RECEPCION_ORDENES_COMPRARow), e.Action))
        End Sub

    End Class

    Partial Public Class COMPRAS_RECEPCION_ORDENES_COMPRARow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_RECEPCION_ORDENES_COMPRA As COMPRAS_RECEPCION_ORDENES_COMPRADataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA = CType(Me.Table, COMPRAS_RECEPCION_ORDENES_COMPRADataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'COMPRAS_RECEPCION_ORDENES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLONColumn) = value
            End Set
        End Property

        Public Property REGISTRO_ORDEN_COMPRA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_ORDEN_COMPRA' in table 'COMPRAS_RECEPCION_ORDENES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRAColumn) = value
            End Set
        End Property

        Public Property RENGLON_ORDEN_COMPRA() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLON_ORDEN_COMPRAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_ORDEN_COMPRA' in table 'COMPRAS_RECEPCION_ORDENES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLON_ORDEN_COMPRAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'COMPRAS_RECEPCION_ORDENES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.CANTIDADColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_ORDEN_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRAColumn)
        End Function

        Public Sub SetREGISTRO_ORDEN_COMPRANull()
            Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_ORDEN_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLON_ORDEN_COMPRAColumn)
        End Function

        Public Sub SetRENGLON_ORDEN_COMPRANull()
            Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLON_ORDEN_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableCOMPRAS_RECEPCION_ORDENES_COMPRA.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_RECEPCION_ORDENES_COMPRARowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_RECEPCION_ORDENES_COMPRARow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_RECEPCION_ORDENES_COMPRARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_RECEPCION_ORDENES_COMPRARow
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
