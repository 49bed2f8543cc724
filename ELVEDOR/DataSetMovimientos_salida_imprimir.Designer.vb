Option Strict Off
Option Explicit On

Partial Public Class DataSetMovimientos_salida_imprimir
    Inherits Global.System.Data.DataSet

    Private tableCOPIAS As COPIASDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetMovimientos_salida_imprimir"
        Me.tableCOPIAS = New COPIASDataTable()
        MyBase.Tables.Add(Me.tableCOPIAS)
    End Sub

    Public ReadOnly Property COPIAS() As COPIASDataTable
        Get
            Return Me.tableCOPIAS
        End Get
    End Property

    Public Delegate Sub COPIASRowChangeEventHandler(ByVal sender As Object, ByVal e As COPIASRowChangeEvent)

    Partial Public Class COPIASDataTable
        Inherits Global.System.Data.TypedTableBase(Of COPIASRow)

        Private columnREGISTRO_CUIT As Global.System.Data.DataColumn
        Private columnREGISTRO As Global.System.Data.DataColumn
        Private columnCOPIA As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "COPIAS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property REGISTRO_CUITColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_CUIT
            End Get
        End Property

        Public ReadOnly Property REGISTROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO
            End Get
        End Property

        Public ReadOnly Property COPIAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCOPIA
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As COPIASRow
            Get
                Return CType(Me.Rows(index), COPIASRow)
            End Get
        End Property

        Public Event COPIASRowChanging As COPIASRowChangeEventHandler
        Public Event COPIASRowChanged As COPIASRowChangeEventHandler
        Public Event COPIASRowDeleting As COPIASRowChangeEventHandler
        Public Event COPIASRowDeleted As COPIASRowChangeEventHandler

        Public Overloads Sub AddCOPIASRow(ByVal row As COPIASRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnREGISTRO_CUIT = MyBase.Columns("REGISTRO_CUIT")
            Me.columnREGISTRO = MyBase.Columns("REGISTRO")
            Me.columnCOPIA = MyBase.Columns("COPIA")
        End Sub

        Private Sub InitClass()
            Me.columnREGISTRO_CUIT = New Global.System.Data.DataColumn("REGISTRO_CUIT", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_CUIT)
            Me.columnREGISTRO = New Global.System.Data.DataColumn("REGISTRO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO)
            Me.columnCOPIA = New Global.System.Data.DataColumn("COPIA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCOPIA)
        End Sub

        Public Function NewCOPIASRow() As COPIASRow
            Return CType(Me.NewRow, COPIASRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New COPIASRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(COPIASRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent COPIASRowChanged(Me, New COPIASRowChangeEvent(CType(e.Row, COPIASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent COPIASRowChanging(Me, New COPIASRowChangeEvent(CType(e.Row, COPIASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent COPIASRowDeleted(Me, New COPIASRowChangeEvent(CType(e.Row, COPIASRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent COPIASRowDeleting(Me, New COPIASRowChangeEvent(CType(e.Row, COPIASRow), e.Action))
        End Sub

    End Class

    Partial Public Class COPIASRow
        Inherits Global.System.Data.DataRow

        Private tableCOPIAS As COPIASDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCOPIAS = CType(Me.Table, COPIASDataTable)
        End Sub

        Public Property REGISTRO_CUIT() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOPIAS.REGISTRO_CUITColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_CUIT' in table 'COPIAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOPIAS.REGISTRO_CUITColumn) = value
            End Set
        End Property

        Public Property REGISTRO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableCOPIAS.REGISTROColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO' in table 'COPIAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableCOPIAS.REGISTROColumn) = value
            End Set
        End Property

        Public Property COPIA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableCOPIAS.COPIAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'COPIA' in table 'COPIAS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableCOPIAS.COPIAColumn) = value
            End Set
        End Property

        Public Function IsREGISTRO_CUITNull() As Boolean
            Return Me.IsNull(Me.tableCOPIAS.REGISTRO_CUITColumn)
        End Function

        Public Sub SetREGISTRO_CUITNull()
            Me(Me.tableCOPIAS.REGISTRO_CUITColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRONull() As Boolean
            Return Me.IsNull(Me.tableCOPIAS.REGISTROColumn)
        End Function

        Public Sub SetREGISTRONull()
            Me(Me.tableCOPIAS.REGISTROColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCOPIANull() As Boolean
            Return Me.IsNull(Me.tableCOPIAS.COPIAColumn)
        End Function

        Public Sub SetCOPIANull()
            Me(Me.tableCOPIAS.COPIAColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class COPIASRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As COPIASRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As COPIASRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As COPIASRow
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
