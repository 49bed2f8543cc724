Option Strict Off
Option Explicit On

Partial Public Class DataSetTABLA_IMPUESTOS_VENTAS
    Inherits Global.System.Data.DataSet

    Private tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVADataTable
    Private tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetTABLA_IMPUESTOS_VENTAS"
        Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA = New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVADataTable()
        MyBase.Tables.Add(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA)
        Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB = New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBDataTable()
        MyBase.Tables.Add(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB)
    End Sub

    Public ReadOnly Property TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA() As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVADataTable
        Get
            Return Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA
        End Get
    End Property

    Public ReadOnly Property TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB() As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBDataTable
        Get
            Return Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB
        End Get
    End Property

    Public Delegate Sub TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEventHandler(ByVal sender As Object, ByVal e As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEvent)

    Partial Public Class TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVADataTable
        Inherits Global.System.Data.TypedTableBase(Of TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow)

        Private columnTIPO_CONDICION_IVA As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA"
            Me.InitClass()
        End Sub

        Public ReadOnly Property TIPO_CONDICION_IVAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CONDICION_IVA
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow
            Get
                Return CType(Me.Rows(index), TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow)
            End Get
        End Property

        Public Event TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChanging As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEventHandler
        Public Event TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChanged As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEventHandler
        Public Event TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowDeleting As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEventHandler
        Public Event TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowDeleted As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEventHandler

        Public Overloads Sub AddTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow(ByVal row As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnTIPO_CONDICION_IVA = MyBase.Columns("TIPO_CONDICION_IVA")
        End Sub

        Private Sub InitClass()
            Me.columnTIPO_CONDICION_IVA = New Global.System.Data.DataColumn("TIPO_CONDICION_IVA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CONDICION_IVA)
        End Sub

        Public Function NewTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow() As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow
            Return CType(Me.NewRow, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChanged(Me, New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEvent(CType(e.Row, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChanging(Me, New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEvent(CType(e.Row, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowDeleted(Me, New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEvent(CType(e.Row, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowDeleting(Me, New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEvent(CType(e.Row, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow), e.Action))
        End Sub

    End Class

    Partial Public Class TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow
        Inherits Global.System.Data.DataRow

        Private tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVADataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA = CType(Me.Table, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVADataTable)
        End Sub

        Public Property TIPO_CONDICION_IVA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA.TIPO_CONDICION_IVAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CONDICION_IVA' in table 'TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA.TIPO_CONDICION_IVAColumn) = value
            End Set
        End Property

        Public Function IsTIPO_CONDICION_IVANull() As Boolean
            Return Me.IsNull(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA.TIPO_CONDICION_IVAColumn)
        End Function

        Public Sub SetTIPO_CONDICION_IVANull()
            Me(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVA.TIPO_CONDICION_IVAColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IVARow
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

    Public Delegate Sub TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEventHandler(ByVal sender As Object, ByVal e As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEvent)

    Partial Public Class TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBDataTable
        Inherits Global.System.Data.TypedTableBase(Of TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow)

        Private columnTIPO_CONDICION_IIBB As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB"
            Me.InitClass()
        End Sub

        Public ReadOnly Property TIPO_CONDICION_IIBBColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CONDICION_IIBB
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow
            Get
                Return CType(Me.Rows(index), TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow)
            End Get
        End Property

        Public Event TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChanging As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEventHandler
        Public Event TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChanged As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEventHandler
        Public Event TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowDeleting As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEventHandler
        Public Event TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowDeleted As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEventHandler

        Public Overloads Sub AddTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow(ByVal row As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnTIPO_CONDICION_IIBB = MyBase.Columns("TIPO_CONDICION_IIBB")
        End Sub

        Private Sub InitClass()
            Me.columnTIPO_CONDICION_IIBB = New Global.System.Data.DataColumn("TIPO_CONDICION_IIBB", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CONDICION_IIBB)
        End Sub

        Public Function NewTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow() As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow
            Return CType(Me.NewRow, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChanged(Me, New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEvent(CType(e.Row, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChanging(Me, New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEvent(CType(e.Row, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowDeleted(Me, New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEvent(CType(e.Row, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowDeleting(Me, New TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEvent(CType(e.Row, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow), e.Action))
        End Sub

    End Class

    Partial Public Class TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow
        Inherits Global.System.Data.DataRow

        Private tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB = CType(Me.Table, TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBDataTable)
        End Sub

        Public Property TIPO_CONDICION_IIBB() As Byte
            Get
                Try
                    Return CType(Me(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB.TIPO_CONDICION_IIBBColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CONDICION_IIBB' in table 'TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB.TIPO_CONDICION_IIBBColumn) = value
            End Set
        End Property

        Public Function IsTIPO_CONDICION_IIBBNull() As Boolean
            Return Me.IsNull(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB.TIPO_CONDICION_IIBBColumn)
        End Function

        Public Sub SetTIPO_CONDICION_IIBBNull()
            Me(Me.tableTABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBB.TIPO_CONDICION_IIBBColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As TABLA_IMPUESTOS_VENTAS_OTROS_CONDICION_IIBBRow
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
