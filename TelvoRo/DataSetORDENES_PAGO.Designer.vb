Option Strict Off
Option Explicit On

Partial Public Class DataSetORDENES_PAGO
    Inherits Global.System.Data.DataSet

    Private tableORDENES_PAGO_FACTURAS As ORDENES_PAGO_FACTURASDataTable
    Private tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTADataTable
    Private tableORDENES_PAGO_OTROS_CONCEPTOS As ORDENES_PAGO_OTROS_CONCEPTOSDataTable
    Private tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetORDENES_PAGO"
        Me.tableORDENES_PAGO_FACTURAS = New ORDENES_PAGO_FACTURASDataTable()
        MyBase.Tables.Add(Me.tableORDENES_PAGO_FACTURAS)
        Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA = New ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTADataTable()
        MyBase.Tables.Add(Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA)
        Me.tableORDENES_PAGO_OTROS_CONCEPTOS = New ORDENES_PAGO_OTROS_CONCEPTOSDataTable()
        MyBase.Tables.Add(Me.tableORDENES_PAGO_OTROS_CONCEPTOS)
        Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS = New ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSDataTable()
        MyBase.Tables.Add(Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS)
    End Sub

    Public ReadOnly Property ORDENES_PAGO_FACTURAS() As ORDENES_PAGO_FACTURASDataTable
        Get
            Return Me.tableORDENES_PAGO_FACTURAS
        End Get
    End Property

    Public ReadOnly Property ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA() As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTADataTable
        Get
            Return Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA
        End Get
    End Property

    Public ReadOnly Property ORDENES_PAGO_OTROS_CONCEPTOS() As ORDENES_PAGO_OTROS_CONCEPTOSDataTable
        Get
            Return Me.tableORDENES_PAGO_OTROS_CONCEPTOS
        End Get
    End Property

    Public ReadOnly Property ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS() As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSDataTable
        Get
            Return Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS
        End Get
    End Property

    Public Delegate Sub ORDENES_PAGO_FACTURASRowChangeEventHandler(ByVal sender As Object, ByVal e As ORDENES_PAGO_FACTURASRowChangeEvent)

    Partial Public Class ORDENES_PAGO_FACTURASDataTable
        Inherits Global.System.Data.TypedTableBase(Of ORDENES_PAGO_FACTURASRow)

        Private columnREGISTRO_FACTURA As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ORDENES_PAGO_FACTURAS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property REGISTRO_FACTURAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_FACTURA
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

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ORDENES_PAGO_FACTURASRow
            Get
                Return CType(Me.Rows(index), ORDENES_PAGO_FACTURASRow)
            End Get
        End Property

        Public Event ORDENES_PAGO_FACTURASRowChanging As ORDENES_PAGO_FACTURASRowChangeEventHandler
        Public Event ORDENES_PAGO_FACTURASRowChanged As ORDENES_PAGO_FACTURASRowChangeEventHandler
        Public Event ORDENES_PAGO_FACTURASRowDeleting As ORDENES_PAGO_FACTURASRowChangeEventHandler
        Public Event ORDENES_PAGO_FACTURASRowDeleted As ORDENES_PAGO_FACTURASRowChangeEventHandler

        Public Overloads Sub AddORDENES_PAGO_FACTURASRow(ByVal row As ORDENES_PAGO_FACTURASRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnREGISTRO_FACTURA = MyBase.Columns("REGISTRO_FACTURA")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
        End Sub

        Private Sub InitClass()
            Me.columnREGISTRO_FACTURA = New Global.System.Data.DataColumn("REGISTRO_FACTURA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_FACTURA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
        End Sub

        Public Function NewORDENES_PAGO_FACTURASRow() As ORDENES_PAGO_FACTURASRow
            Return CType(Me.NewRow, ORDENES_PAGO_FACTURASRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ORDENES_PAGO_FACTURASRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ORDENES_PAGO_FACTURASRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ORDENES_PAGO_FACTURASRowChanged(Me, New ORDENES_PAGO_FACTURASRowChangeEvent(CType(e.Row, ORDENES_PAGO_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ORDENES_PAGO_FACTURASRowChanging(Me, New ORDENES_PAGO_FACTURASRowChangeEvent(CType(e.Row, ORDENES_PAGO_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ORDENES_PAGO_FACTURASRowDeleted(Me, New ORDENES_PAGO_FACTURASRowChangeEvent(CType(e.Row, ORDENES_PAGO_FACTURASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ORDENES_PAGO_FACTURASRowDeleting(Me, New ORDENES_PAGO_FACTURASRowChangeEvent(CType(e.Row, ORDENES_PAGO_FACTURASRow), e.Action))
        End Sub

    End Class

    Partial Public Class ORDENES_PAGO_FACTURASRow
        Inherits Global.System.Data.DataRow

        Private tableORDENES_PAGO_FACTURAS As ORDENES_PAGO_FACTURASDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableORDENES_PAGO_FACTURAS = CType(Me.Table, ORDENES_PAGO_FACTURASDataTable)
        End Sub

        Public Property REGISTRO_FACTURA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PAGO_FACTURAS.REGISTRO_FACTURAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_FACTURA' in table 'ORDENES_PAGO_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableORDENES_PAGO_FACTURAS.REGISTRO_FACTURAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PAGO_FACTURAS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ORDENES_PAGO_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableORDENES_PAGO_FACTURAS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PAGO_FACTURAS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'ORDENES_PAGO_FACTURAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableORDENES_PAGO_FACTURAS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Function IsREGISTRO_FACTURANull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PAGO_FACTURAS.REGISTRO_FACTURAColumn)
        End Function

        Public Sub SetREGISTRO_FACTURANull()
            Me(Me.tableORDENES_PAGO_FACTURAS.REGISTRO_FACTURAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PAGO_FACTURAS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableORDENES_PAGO_FACTURAS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PAGO_FACTURAS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableORDENES_PAGO_FACTURAS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ORDENES_PAGO_FACTURASRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ORDENES_PAGO_FACTURASRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ORDENES_PAGO_FACTURASRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ORDENES_PAGO_FACTURASRow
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

    Public Delegate Sub ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEventHandler(ByVal sender As Object, ByVal e As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEvent)

    Partial Public Class ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTADataTable
        Inherits Global.System.Data.TypedTableBase(Of ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow)

        Private columnREGISTRO_ORDEN_PAGO As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA"
            Me.InitClass()
        End Sub

        Public ReadOnly Property REGISTRO_ORDEN_PAGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_ORDEN_PAGO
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow
            Get
                Return CType(Me.Rows(index), ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow)
            End Get
        End Property

        Public Event ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChanging As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEventHandler
        Public Event ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChanged As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEventHandler
        Public Event ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowDeleting As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEventHandler
        Public Event ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowDeleted As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEventHandler

        Public Overloads Sub AddORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow(ByVal row As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnREGISTRO_ORDEN_PAGO = MyBase.Columns("REGISTRO_ORDEN_PAGO")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
        End Sub

        Private Sub InitClass()
            Me.columnREGISTRO_ORDEN_PAGO = New Global.System.Data.DataColumn("REGISTRO_ORDEN_PAGO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_ORDEN_PAGO)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
        End Sub

        Public Function NewORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow() As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow
            Return CType(Me.NewRow, ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChanged(Me, New ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEvent(CType(e.Row, ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChanging(Me, New ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEvent(CType(e.Row, ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowDeleted(Me, New ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEvent(CType(e.Row, ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowDeleting(Me, New ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEvent(CType(e.Row, ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow), e.Action))
        End Sub

    End Class

    Partial Public Class ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow
        Inherits Global.System.Data.DataRow

        Private tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTADataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA = CType(Me.Table, ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTADataTable)
        End Sub

        Public Property REGISTRO_ORDEN_PAGO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA.REGISTRO_ORDEN_PAGOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_ORDEN_PAGO' in table 'ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA.REGISTRO_ORDEN_PAGOColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA.IMPORTEColumn) = value
            End Set
        End Property

        Public Function IsREGISTRO_ORDEN_PAGONull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA.REGISTRO_ORDEN_PAGOColumn)
        End Function

        Public Sub SetREGISTRO_ORDEN_PAGONull()
            Me(Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA.REGISTRO_ORDEN_PAGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTA.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ORDENES_PAGO_IMPUTACION_PAGOS_A_CUENTARow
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

    Public Delegate Sub ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEventHandler(ByVal sender As Object, ByVal e As ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEvent)

    Partial Public Class ORDENES_PAGO_OTROS_CONCEPTOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ORDENES_PAGO_OTROS_CONCEPTOSRow)

        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnDETALLE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ORDENES_PAGO_OTROS_CONCEPTOS"
            Me.InitClass()
        End Sub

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

        Default Public ReadOnly Property Item(ByVal index As Integer) As ORDENES_PAGO_OTROS_CONCEPTOSRow
            Get
                Return CType(Me.Rows(index), ORDENES_PAGO_OTROS_CONCEPTOSRow)
            End Get
        End Property

        Public Event ORDENES_PAGO_OTROS_CONCEPTOSRowChanging As ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEventHandler
        Public Event ORDENES_PAGO_OTROS_CONCEPTOSRowChanged As ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEventHandler
        Public Event ORDENES_PAGO_OTROS_CONCEPTOSRowDeleting As ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEventHandler
        Public Event ORDENES_PAGO_OTROS_CONCEPTOSRowDeleted As ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEventHandler

        Public Overloads Sub AddORDENES_PAGO_OTROS_CONCEPTOSRow(ByVal row As ORDENES_PAGO_OTROS_CONCEPTOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnDETALLE = MyBase.Columns("DETALLE")
        End Sub

        Private Sub InitClass()
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnDETALLE = New Global.System.Data.DataColumn("DETALLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDETALLE)
        End Sub

        Public Function NewORDENES_PAGO_OTROS_CONCEPTOSRow() As ORDENES_PAGO_OTROS_CONCEPTOSRow
            Return CType(Me.NewRow, ORDENES_PAGO_OTROS_CONCEPTOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ORDENES_PAGO_OTROS_CONCEPTOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ORDENES_PAGO_OTROS_CONCEPTOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ORDENES_PAGO_OTROS_CONCEPTOSRowChanged(Me, New ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEvent(CType(e.Row, ORDENES_PAGO_OTROS_CONCEPTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ORDENES_PAGO_OTROS_CONCEPTOSRowChanging(Me, New ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEvent(CType(e.Row, ORDENES_PAGO_OTROS_CONCEPTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ORDENES_PAGO_OTROS_CONCEPTOSRowDeleted(Me, New ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEvent(CType(e.Row, ORDENES_PAGO_OTROS_CONCEPTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ORDENES_PAGO_OTROS_CONCEPTOSRowDeleting(Me, New ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEvent(CType(e.Row, ORDENES_PAGO_OTROS_CONCEPTOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ORDENES_PAGO_OTROS_CONCEPTOSRow
        Inherits Global.System.Data.DataRow

        Private tableORDENES_PAGO_OTROS_CONCEPTOS As ORDENES_PAGO_OTROS_CONCEPTOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableORDENES_PAGO_OTROS_CONCEPTOS = CType(Me.Table, ORDENES_PAGO_OTROS_CONCEPTOSDataTable)
        End Sub

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PAGO_OTROS_CONCEPTOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ORDENES_PAGO_OTROS_CONCEPTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableORDENES_PAGO_OTROS_CONCEPTOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property DETALLE() As String
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PAGO_OTROS_CONCEPTOS.DETALLEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DETALLE' in table 'ORDENES_PAGO_OTROS_CONCEPTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableORDENES_PAGO_OTROS_CONCEPTOS.DETALLEColumn) = value
            End Set
        End Property

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PAGO_OTROS_CONCEPTOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableORDENES_PAGO_OTROS_CONCEPTOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDETALLENull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PAGO_OTROS_CONCEPTOS.DETALLEColumn)
        End Function

        Public Sub SetDETALLENull()
            Me(Me.tableORDENES_PAGO_OTROS_CONCEPTOS.DETALLEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ORDENES_PAGO_OTROS_CONCEPTOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ORDENES_PAGO_OTROS_CONCEPTOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ORDENES_PAGO_OTROS_CONCEPTOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ORDENES_PAGO_OTROS_CONCEPTOSRow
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

    Public Delegate Sub ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEventHandler(ByVal sender As Object, ByVal e As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEvent)

    Partial Public Class ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow)

        Private columnREGISTRO_TIQUE_BASCULA As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property REGISTRO_TIQUE_BASCULAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_TIQUE_BASCULA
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

        Default Public ReadOnly Property Item(ByVal index As Integer) As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow
            Get
                Return CType(Me.Rows(index), ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow)
            End Get
        End Property

        Public Event ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChanging As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEventHandler
        Public Event ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChanged As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEventHandler
        Public Event ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowDeleting As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEventHandler
        Public Event ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowDeleted As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEventHandler

        Public Overloads Sub AddORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow(ByVal row As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnREGISTRO_TIQUE_BASCULA = MyBase.Columns("REGISTRO_TIQUE_BASCULA")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
        End Sub

        Private Sub InitClass()
            Me.columnREGISTRO_TIQUE_BASCULA = New Global.System.Data.DataColumn("REGISTRO_TIQUE_BASCULA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_TIQUE_BASCULA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
        End Sub

        Public Function NewORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow() As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow
            Return CType(Me.NewRow, ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChanged(Me, New ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEvent(CType(e.Row, ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChanging(Me, New ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEvent(CType(e.Row, ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowDeleted(Me, New ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEvent(CType(e.Row, ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowDeleting(Me, New ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEvent(CType(e.Row, ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow
        Inherits Global.System.Data.DataRow

        Private tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS = CType(Me.Table, ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSDataTable)
        End Sub

        Public Property REGISTRO_TIQUE_BASCULA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_TIQUE_BASCULAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_TIQUE_BASCULA' in table 'ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_TIQUE_BASCULAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.IMPORTEColumn) = value
            End Set
        End Property

        Public Function IsREGISTRO_TIQUE_BASCULANull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_TIQUE_BASCULAColumn)
        End Function

        Public Sub SetREGISTRO_TIQUE_BASCULANull()
            Me(Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.REGISTRO_TIQUE_BASCULAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROSRow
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
