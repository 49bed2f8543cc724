Option Strict Off
Option Explicit On

Partial Public Class DataSetORDENES_PRODUCCION
    Inherits Global.System.Data.DataSet

    Private tableORDENES_PRODUCCION_REQUERIMIENTOS As ORDENES_PRODUCCION_REQUERIMIENTOSDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetORDENES_PRODUCCION"
        Me.tableORDENES_PRODUCCION_REQUERIMIENTOS = New ORDENES_PRODUCCION_REQUERIMIENTOSDataTable()
        MyBase.Tables.Add(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS)
    End Sub

    Public ReadOnly Property ORDENES_PRODUCCION_REQUERIMIENTOS() As ORDENES_PRODUCCION_REQUERIMIENTOSDataTable
        Get
            Return Me.tableORDENES_PRODUCCION_REQUERIMIENTOS
        End Get
    End Property

    Public Delegate Sub ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEventHandler(ByVal sender As Object, ByVal e As ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEvent)

    Partial Public Class ORDENES_PRODUCCION_REQUERIMIENTOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ORDENES_PRODUCCION_REQUERIMIENTOSRow)

        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn
        Private columnFECHA_NECESIDAD As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ORDENES_PRODUCCION_REQUERIMIENTOS"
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

        Public ReadOnly Property FECHA_NECESIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_NECESIDAD
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ORDENES_PRODUCCION_REQUERIMIENTOSRow
            Get
                Return CType(Me.Rows(index), ORDENES_PRODUCCION_REQUERIMIENTOSRow)
            End Get
        End Property

        Public Event ORDENES_PRODUCCION_REQUERIMIENTOSRowChanging As ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEventHandler
        Public Event ORDENES_PRODUCCION_REQUERIMIENTOSRowChanged As ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEventHandler
        Public Event ORDENES_PRODUCCION_REQUERIMIENTOSRowDeleting As ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEventHandler
        Public Event ORDENES_PRODUCCION_REQUERIMIENTOSRowDeleted As ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEventHandler

        Public Overloads Sub AddORDENES_PRODUCCION_REQUERIMIENTOSRow(ByVal row As ORDENES_PRODUCCION_REQUERIMIENTOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnFECHA_NECESIDAD = MyBase.Columns("FECHA_NECESIDAD")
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
            Me.columnFECHA_NECESIDAD = New Global.System.Data.DataColumn("FECHA_NECESIDAD", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_NECESIDAD)
        End Sub

        Public Function NewORDENES_PRODUCCION_REQUERIMIENTOSRow() As ORDENES_PRODUCCION_REQUERIMIENTOSRow
            Return CType(Me.NewRow, ORDENES_PRODUCCION_REQUERIMIENTOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ORDENES_PRODUCCION_REQUERIMIENTOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ORDENES_PRODUCCION_REQUERIMIENTOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ORDENES_PRODUCCION_REQUERIMIENTOSRowChanged(Me, New ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEvent(CType(e.Row, ORDENES_PRODUCCION_REQUERIMIENTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ORDENES_PRODUCCION_REQUERIMIENTOSRowChanging(Me, New ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEvent(CType(e.Row, ORDENES_PRODUCCION_REQUERIMIENTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ORDENES_PRODUCCION_REQUERIMIENTOSRowDeleted(Me, New ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEvent(CType(e.Row, ORDENES_PRODUCCION_REQUERIMIENTOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ORDENES_PRODUCCION_REQUERIMIENTOSRowDeleting(Me, New ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEvent(CType(e.Row, ORDENES_PRODUCCION_REQUERIMIENTOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ORDENES_PRODUCCION_REQUERIMIENTOSRow
        Inherits Global.System.Data.DataRow

        Private tableORDENES_PRODUCCION_REQUERIMIENTOS As ORDENES_PRODUCCION_REQUERIMIENTOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableORDENES_PRODUCCION_REQUERIMIENTOS = CType(Me.Table, ORDENES_PRODUCCION_REQUERIMIENTOSDataTable)
        End Sub

        Public Property CODIGO() As String
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.CODIGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO' in table 'ORDENES_PRODUCCION_REQUERIMIENTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.CODIGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'ORDENES_PRODUCCION_REQUERIMIENTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property UNIDAD_MEDIDA() As String
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.UNIDAD_MEDIDAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'UNIDAD_MEDIDA' in table 'ORDENES_PRODUCCION_REQUERIMIENTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property

        Public Property CANTIDAD() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.CANTIDADColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD' in table 'ORDENES_PRODUCCION_REQUERIMIENTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.CANTIDADColumn) = value
            End Set
        End Property

        Public Property FECHA_NECESIDAD() As Date
            Get
                Try
                    Return CType(Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.FECHA_NECESIDADColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_NECESIDAD' in table 'ORDENES_PRODUCCION_REQUERIMIENTOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.FECHA_NECESIDADColumn) = value
            End Set
        End Property

        Public Function IsCODIGONull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.CODIGOColumn)
        End Function

        Public Sub SetCODIGONull()
            Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.CODIGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUNIDAD_MEDIDANull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.UNIDAD_MEDIDAColumn)
        End Function

        Public Sub SetUNIDAD_MEDIDANull()
            Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.UNIDAD_MEDIDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCANTIDADNull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.CANTIDADColumn)
        End Function

        Public Sub SetCANTIDADNull()
            Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.CANTIDADColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_NECESIDADNull() As Boolean
            Return Me.IsNull(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.FECHA_NECESIDADColumn)
        End Function

        Public Sub SetFECHA_NECESIDADNull()
            Me(Me.tableORDENES_PRODUCCION_REQUERIMIENTOS.FECHA_NECESIDADColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ORDENES_PRODUCCION_REQUERIMIENTOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ORDENES_PRODUCCION_REQUERIMIENTOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ORDENES_PRODUCCION_REQUERIMIENTOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ORDENES_PRODUCCION_REQUERIMIENTOSRow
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
