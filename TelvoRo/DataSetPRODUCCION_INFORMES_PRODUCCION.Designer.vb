Option Strict Off
Option Explicit On

Partial Public Class DataSetPRODUCCION_INFORMES_PRODUCCION
    Inherits Global.System.Data.DataSet

    Private tableITEMS As ITEMSDataTable
    Private tableMATERIA_PRIMA As MATERIA_PRIMADataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetPRODUCCION_INFORMES_PRODUCCION"
        Me.tableITEMS = New ITEMSDataTable()
        MyBase.Tables.Add(Me.tableITEMS)
        Me.tableMATERIA_PRIMA = New MATERIA_PRIMADataTable()
        MyBase.Tables.Add(Me.tableMATERIA_PRIMA)
    End Sub

    Public ReadOnly Property ITEMS() As ITEMSDataTable
        Get
            Return Me.tableITEMS
        End Get
    End Property

    Public ReadOnly Property MATERIA_PRIMA() As MATERIA_PRIMADataTable
        Get
            Return Me.tableMATERIA_PRIMA
        End Get
    End Property

    Public Delegate Sub ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As ITEMSRowChangeEvent)

    Partial Public Class ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ITEMSRow)

        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn
        Private columnNUMERO_ALMACEN As Global.System.Data.DataColumn
        Private columnNUMERO_LOTE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ITEMS"
            Me.InitClass()
        End Sub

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

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property NUMERO_ALMACENColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_ALMACEN
            End Get
        End Property

        Public ReadOnly Property NUMERO_LOTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_LOTE
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ITEMSRow
            Get
                Return CType(Me.Rows(index), ITEMSRow)
            End Get
        End Property

        Public Event ITEMSRowChanging As ITEMSRowChangeEventHandler
        Public Event ITEMSRowChanged As ITEMSRowChangeEventHandler
        Public Event ITEMSRowDeleting As ITEMSRowChangeEventHandler
        Public Event ITEMSRowDeleted As ITEMSRowChangeEventHandler

        Public Overloads Sub AddITEMSRow(ByVal row As ITEMSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnNUMERO_ALMACEN = MyBase.Columns("NUMERO_ALMACEN")
            Me.columnNUMERO_LOTE = MyBase.Columns("NUMERO_LOTE")
        End Sub

        Private Sub InitClass()
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnUNIDAD_MEDIDA = New Global.System.Data.DataColumn("UNIDAD_MEDIDA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIDAD_MEDIDA)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
            Me.columnNUMERO_ALMACEN = New Global.System.Data.DataColumn("NUMERO_ALMACEN", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_ALMACEN)
            Me.columnNUMERO_LOTE = New Global.System.Data.DataColumn("NUMERO_LOTE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOTE)
        End Sub

        Public Function NewITEMSRow() As ITEMSRow
            Return CType(Me.NewRow, ITEMSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ITEMSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ITEMSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ITEMSRowChanged(Me, New ITEMSRowChangeEvent(CType(e.Row, ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ITEMSRowChanging(Me, New ITEMSRowChangeEvent(CType(e.Row, ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ITEMSRowDeleted(Me, New ITEMSRowChangeEvent(CType(e.Row, ITEMSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ITEMSRowDeleting(Me, New ITEMSRowChangeEvent(CType(e.Row, ITEMSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ITEMSRow
        Inherits Global.System.Data.DataRow

        Private tableITEMS As ITEMSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableITEMS = CType(Me.Table, ITEMSDataTable)
        End Sub

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableITEMS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableITEMS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableITEMS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableITEMS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableITEMS.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableITEMS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableITEMS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableITEMS.CANTIDADColumn) = value
            End Set
        End Property

        Public Property NUMERO_ALMACEN() As Short
            Get
                Try
                    Return CType(Me(Me.tableITEMS.NUMERO_ALMACENColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_ALMACEN' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableITEMS.NUMERO_ALMACENColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOTE() As String
            Get
                Try
                    Return CType(Me(Me.tableITEMS.NUMERO_LOTEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOTE' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableITEMS.NUMERO_LOTEColumn) = value
            End Set
        End Property

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableITEMS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableITEMS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableITEMS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableITEMS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableITEMS.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableITEMS.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableITEMS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableITEMS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_ALMACENNull() As Boolean
            Return Me.IsNull(Me.tableITEMS.NUMERO_ALMACENColumn)
        End Function

        Public Sub SetNUMERO_ALMACENNull()
            Me(Me.tableITEMS.NUMERO_ALMACENColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOTENull() As Boolean
            Return Me.IsNull(Me.tableITEMS.NUMERO_LOTEColumn)
        End Function

        Public Sub SetNUMERO_LOTENull()
            Me(Me.tableITEMS.NUMERO_LOTEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ITEMSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ITEMSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ITEMSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ITEMSRow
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

    Public Delegate Sub MATERIA_PRIMARowChangeEventHandler(ByVal sender As Object, ByVal e As MATERIA_PRIMARowChangeEvent)

    Partial Public Class MATERIA_PRIMADataTable
        Inherits Global.System.Data.TypedTableBase(Of MATERIA_PRIMARow)

        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnCODIGO_MATERIA_PRIMA As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn
        Private columnNUMERO_ALMACEN As Global.System.Data.DataColumn
        Private columnNUMERO_LOTE As Global.System.Data.DataColumn
        Private columnNUMERO_PROVEEDOR As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "MATERIA_PRIMA"
            Me.InitClass()
        End Sub

        Public ReadOnly Property CODIGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO
            End Get
        End Property

        Public ReadOnly Property CODIGO_MATERIA_PRIMAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_MATERIA_PRIMA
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

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property NUMERO_ALMACENColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_ALMACEN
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

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As MATERIA_PRIMARow
            Get
                Return CType(Me.Rows(index), MATERIA_PRIMARow)
            End Get
        End Property

        Public Event MATERIA_PRIMARowChanging As MATERIA_PRIMARowChangeEventHandler
        Public Event MATERIA_PRIMARowChanged As MATERIA_PRIMARowChangeEventHandler
        Public Event MATERIA_PRIMARowDeleting As MATERIA_PRIMARowChangeEventHandler
        Public Event MATERIA_PRIMARowDeleted As MATERIA_PRIMARowChangeEventHandler

        Public Overloads Sub AddMATERIA_PRIMARow(ByVal row As MATERIA_PRIMARow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnCODIGO_MATERIA_PRIMA = MyBase.Columns("CODIGO_MATERIA_PRIMA")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnNUMERO_ALMACEN = MyBase.Columns("NUMERO_ALMACEN")
            Me.columnNUMERO_LOTE = MyBase.Columns("NUMERO_LOTE")
            Me.columnNUMERO_PROVEEDOR = MyBase.Columns("NUMERO_PROVEEDOR")
        End Sub

        Private Sub InitClass()
            Me.columnCODIGO = New Global.System.Data.DataColumn("CODIGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO)
            Me.columnCODIGO_MATERIA_PRIMA = New Global.System.Data.DataColumn("CODIGO_MATERIA_PRIMA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_MATERIA_PRIMA)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnUNIDAD_MEDIDA = New Global.System.Data.DataColumn("UNIDAD_MEDIDA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUNIDAD_MEDIDA)
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
            Me.columnNUMERO_ALMACEN = New Global.System.Data.DataColumn("NUMERO_ALMACEN", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_ALMACEN)
            Me.columnNUMERO_LOTE = New Global.System.Data.DataColumn("NUMERO_LOTE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOTE)
            Me.columnNUMERO_PROVEEDOR = New Global.System.Data.DataColumn("NUMERO_PROVEEDOR", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_PROVEEDOR)
        End Sub

        Public Function NewMATERIA_PRIMARow() As MATERIA_PRIMARow
            Return CType(Me.NewRow, MATERIA_PRIMARow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New MATERIA_PRIMARow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(MATERIA_PRIMARow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent MATERIA_PRIMARowChanged(Me, New MATERIA_PRIMARowChangeEvent(CType(e.Row, MATERIA_PRIMARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent MATERIA_PRIMARowChanging(Me, New MATERIA_PRIMARowChangeEvent(CType(e.Row, MATERIA_PRIMARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent MATERIA_PRIMARowDeleted(Me, New MATERIA_PRIMARowChangeEvent(CType(e.Row, MATERIA_PRIMARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent MATERIA_PRIMARowDeleting(Me, New MATERIA_PRIMARowChangeEvent(CType(e.Row, MATERIA_PRIMARow), e.Action))
        End Sub

    End Class

    Partial Public Class MATERIA_PRIMARow
        Inherits Global.System.Data.DataRow

        Private tableMATERIA_PRIMA As MATERIA_PRIMADataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableMATERIA_PRIMA = CType(Me.Table, MATERIA_PRIMADataTable)
        End Sub

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableMATERIA_PRIMA.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'MATERIA_PRIMA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMATERIA_PRIMA.CODIGOColumn) = value
            End Set
        End Property

        Public Property CODIGO_MATERIA_PRIMA() As String
            Get
                Try
                    Return CType(Me(Me.tableMATERIA_PRIMA.CODIGO_MATERIA_PRIMAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_MATERIA_PRIMA' in table 'MATERIA_PRIMA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMATERIA_PRIMA.CODIGO_MATERIA_PRIMAColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableMATERIA_PRIMA.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'MATERIA_PRIMA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMATERIA_PRIMA.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableMATERIA_PRIMA.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'MATERIA_PRIMA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMATERIA_PRIMA.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableMATERIA_PRIMA.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'MATERIA_PRIMA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableMATERIA_PRIMA.CANTIDADColumn) = value
            End Set
        End Property

        Public Property NUMERO_ALMACEN() As Short
            Get
                Try
                    Return CType(Me(Me.tableMATERIA_PRIMA.NUMERO_ALMACENColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_ALMACEN' in table 'MATERIA_PRIMA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableMATERIA_PRIMA.NUMERO_ALMACENColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOTE() As String
            Get
                Try
                    Return CType(Me(Me.tableMATERIA_PRIMA.NUMERO_LOTEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOTE' in table 'MATERIA_PRIMA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableMATERIA_PRIMA.NUMERO_LOTEColumn) = value
            End Set
        End Property

        Public Property NUMERO_PROVEEDOR() As Integer
            Get
                Try
                    Return CType(Me(Me.tableMATERIA_PRIMA.NUMERO_PROVEEDORColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_PROVEEDOR' in table 'MATERIA_PRIMA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableMATERIA_PRIMA.NUMERO_PROVEEDORColumn) = value
            End Set
        End Property

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableMATERIA_PRIMA.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableMATERIA_PRIMA.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_MATERIA_PRIMANull() As Boolean
            Return Me.IsNull(Me.tableMATERIA_PRIMA.CODIGO_MATERIA_PRIMAColumn)
        End Function

        Public Sub SetCODIGO_MATERIA_PRIMANull()
            Me(Me.tableMATERIA_PRIMA.CODIGO_MATERIA_PRIMAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableMATERIA_PRIMA.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableMATERIA_PRIMA.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableMATERIA_PRIMA.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableMATERIA_PRIMA.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableMATERIA_PRIMA.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableMATERIA_PRIMA.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_ALMACENNull() As Boolean
            Return Me.IsNull(Me.tableMATERIA_PRIMA.NUMERO_ALMACENColumn)
        End Function

        Public Sub SetNUMERO_ALMACENNull()
            Me(Me.tableMATERIA_PRIMA.NUMERO_ALMACENColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOTENull() As Boolean
            Return Me.IsNull(Me.tableMATERIA_PRIMA.NUMERO_LOTEColumn)
        End Function

        Public Sub SetNUMERO_LOTENull()
            Me(Me.tableMATERIA_PRIMA.NUMERO_LOTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_PROVEEDORNull() As Boolean
            Return Me.IsNull(Me.tableMATERIA_PRIMA.NUMERO_PROVEEDORColumn)
        End Function

        Public Sub SetNUMERO_PROVEEDORNull()
            Me(Me.tableMATERIA_PRIMA.NUMERO_PROVEEDORColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class MATERIA_PRIMARowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As MATERIA_PRIMARow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As MATERIA_PRIMARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As MATERIA_PRIMARow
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
