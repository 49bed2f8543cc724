Option Strict Off
Option Explicit On

Partial Public Class DataSetCOMPRAS_ORDENES_COMPRA
    Inherits Global.System.Data.DataSet

    Private tableCOMPRAS_ORDENES_COMPRA_ITEMS As COMPRAS_ORDENES_COMPRA_ITEMSDataTable
    Private tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetCOMPRAS_ORDENES_COMPRA"
        Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS = New COMPRAS_ORDENES_COMPRA_ITEMSDataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS)
        Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS = New COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSDataTable()
        MyBase.Tables.Add(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS)
    End Sub

    Public ReadOnly Property COMPRAS_ORDENES_COMPRA_ITEMS() As COMPRAS_ORDENES_COMPRA_ITEMSDataTable
        Get
            Return Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS
        End Get
    End Property

    Public ReadOnly Property COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS() As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSDataTable
        Get
            Return Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS
        End Get
    End Property

    Public Delegate Sub COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEvent)

    Partial Public Class COMPRAS_ORDENES_COMPRA_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_ORDENES_COMPRA_ITEMSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnTIPO_CONCEPTO As Global.System.Data.DataColumn
        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnDETALLE As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn
        Private columnCANTIDAD_REMITIDO As Global.System.Data.DataColumn
        Private columnTIPO_RENGLON As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "COMPRAS_ORDENES_COMPRA_ITEMS"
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

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_REMITIDOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_REMITIDO
            End Get
        End Property

        Public ReadOnly Property TIPO_RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_RENGLON
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As COMPRAS_ORDENES_COMPRA_ITEMSRow
            Get
                Return CType(Me.Rows(index), COMPRAS_ORDENES_COMPRA_ITEMSRow)
            End Get
        End Property

        Public Event COMPRAS_ORDENES_COMPRA_ITEMSRowChanging As COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler
        Public Event COMPRAS_ORDENES_COMPRA_ITEMSRowChanged As COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler
        Public Event COMPRAS_ORDENES_COMPRA_ITEMSRowDeleting As COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler
        Public Event COMPRAS_ORDENES_COMPRA_ITEMSRowDeleted As COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEventHandler

        Public Overloads Sub AddCOMPRAS_ORDENES_COMPRA_ITEMSRow(ByVal row As COMPRAS_ORDENES_COMPRA_ITEMSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnTIPO_CONCEPTO = MyBase.Columns("TIPO_CONCEPTO")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnDETALLE = MyBase.Columns("DETALLE")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnCANTIDAD_REMITIDO = MyBase.Columns("CANTIDAD_REMITIDO")
            Me.columnTIPO_RENGLON = MyBase.Columns("TIPO_RENGLON")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnTIPO_CONCEPTO = New Global.System.Data.DataColumn("TIPO_CONCEPTO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CONCEPTO)
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnDETALLE = New Global.System.Data.DataColumn("DETALLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDETALLE)
            Me.columnUNIDAD_MEDIDA = New Global.System.Data.DataColumn("UNIDAD_MEDIDA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIDAD_MEDIDA)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
            Me.columnCANTIDAD_REMITIDO = New Global.System.Data.DataColumn("CANTIDAD_REMITIDO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_REMITIDO)
            Me.columnTIPO_RENGLON = New Global.System.Data.DataColumn("TIPO_RENGLON", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_RENGLON)
        End Sub

        Public Function NewCOMPRAS_ORDENES_COMPRA_ITEMSRow() As COMPRAS_ORDENES_COMPRA_ITEMSRow
            Return CType(Me.NewRow, COMPRAS_ORDENES_COMPRA_ITEMSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COMPRAS_ORDENES_COMPRA_ITEMSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COMPRAS_ORDENES_COMPRA_ITEMSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COMPRAS_ORDENES_COMPRA_ITEMSRowChanged(Me, New COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_ORDENES_COMPRA_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COMPRAS_ORDENES_COMPRA_ITEMSRowChanging(Me, New COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_ORDENES_COMPRA_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent COMPRAS_ORDENES_COMPRA_ITEMSRowDeleted(Me, New COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_ORDENES_COMPRA_ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent COMPRAS_ORDENES_COMPRA_ITEMSRowDeleting(Me, New COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEvent(CType(e.Row, COMPRAS_ORDENES_COMPRA_ITEMSRow), e.Action))
        End Sub

    End Class

    Partial Public Class COMPRAS_ORDENES_COMPRA_ITEMSRow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_ORDENES_COMPRA_ITEMS As COMPRAS_ORDENES_COMPRA_ITEMSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS = CType(Me.Table, COMPRAS_ORDENES_COMPRA_ITEMSDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'COMPRAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.RENGLONColumn) = value
            End Set
        End Property

        Public Property TIPO_CONCEPTO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.TIPO_CONCEPTOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CONCEPTO' in table 'COMPRAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.TIPO_CONCEPTOColumn) = value
            End Set
        End Property

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'COMPRAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'COMPRAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property DETALLE() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.DETALLEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DETALLE' in table 'COMPRAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.DETALLEColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'COMPRAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'COMPRAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CANTIDADColumn) = value
            End Set
        End Property

        Public Property CANTIDAD_REMITIDO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CANTIDAD_REMITIDOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_REMITIDO' in table 'COMPRAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CANTIDAD_REMITIDOColumn) = value
            End Set
        End Property

        Public Property TIPO_RENGLON() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.TIPO_RENGLONColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_RENGLON' in table 'COMPRAS_ORDENES_COMPRA_ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.TIPO_RENGLONColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_CONCEPTONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.TIPO_CONCEPTOColumn)
        End Function

        Public Sub SetTIPO_CONCEPTONull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.TIPO_CONCEPTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDETALLENull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.DETALLEColumn)
        End Function

        Public Sub SetDETALLENull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.DETALLEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDAD_REMITIDONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CANTIDAD_REMITIDOColumn)
        End Function

        Public Sub SetCANTIDAD_REMITIDONull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.CANTIDAD_REMITIDOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_RENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.TIPO_RENGLONColumn)
        End Function

        Public Sub SetTIPO_RENGLONNull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS.TIPO_RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_ORDENES_COMPRA_ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_ORDENES_COMPRA_ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_ORDENES_COMPRA_ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_ORDENES_COMPRA_ITEMSRow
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

    Public Delegate Sub COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEventHandler(ByVal sender As Object, ByVal e As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEvent)

    Partial Public Class COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow)

        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnREGISTRO_CENTRO_COSTO As Global.System.Data.DataColumn
        Private columnRENGLON_ITEM As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn
        Private columnRENGLON As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property CODIGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO
            End Get
        End Property

        Public ReadOnly Property REGISTRO_CENTRO_COSTOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_CENTRO_COSTO
            End Get
        End Property

        Public ReadOnly Property RENGLON_ITEMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_ITEM
            End Get
        End Property

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow
            Get
                Return CType(Me.Rows(index), COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow)
            End Get
        End Property

        Public Event COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChanging As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEventHandler
        Public Event COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChanged As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEventHandler
        Public Event COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowDeleting As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEventHandler
        Public Event COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowDeleted As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEventHandler

        Public Overloads Sub AddCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow(ByVal row As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnREGISTRO_CENTRO_COSTO = MyBase.Columns("REGISTRO_CENTRO_COSTO")
            Me.columnRENGLON_ITEM = MyBase.Columns("RENGLON_ITEM")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnRENGLON = MyBase.Columns("RENGLON")
        End Sub

        Private Sub InitClass()
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnREGISTRO_CENTRO_COSTO = New Global.System.Data.DataColumn("REGISTRO_CENTRO_COSTO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_CENTRO_COSTO)
            Me.columnRENGLON_ITEM = New Global.System.Data.DataColumn("RENGLON_ITEM", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_ITEM)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
        End Sub

        Public Function NewCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow() As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow
            Return CType(Me.NewRow, COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChanged(Me, New COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEvent(CType(e.Row, COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChanging(Me, New COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEvent(CType(e.Row, COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowDeleted(Me, New COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEvent(CType(e.Row, COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowDeleting(Me, New COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEvent(CType(e.Row, COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow
        Inherits Global.System.Data.DataRow

        Private tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS = CType(Me.Table, COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSDataTable)
        End Sub

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CODIGOColumn) = value
            End Set
        End Property

        Public Property REGISTRO_CENTRO_COSTO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.REGISTRO_CENTRO_COSTOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_CENTRO_COSTO' in table 'COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.REGISTRO_CENTRO_COSTOColumn) = value
            End Set
        End Property

        Public Property RENGLON_ITEM() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.RENGLON_ITEMColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_ITEM' in table 'COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.RENGLON_ITEMColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CANTIDADColumn) = value
            End Set
        End Property

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.RENGLONColumn) = value
            End Set
        End Property

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_CENTRO_COSTONull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.REGISTRO_CENTRO_COSTOColumn)
        End Function

        Public Sub SetREGISTRO_CENTRO_COSTONull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.REGISTRO_CENTRO_COSTOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_ITEMNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.RENGLON_ITEMColumn)
        End Function

        Public Sub SetRENGLON_ITEMNull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.RENGLON_ITEMColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow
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
