Option Strict Off
Option Explicit On

Partial Public Class DataSetPROVISIONES_RODADOS
    Inherits Global.System.Data.DataSet

    Private tableITEMS As ITEMSDataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetPROVISIONES_RODADOS"
        Me.tableITEMS = New ITEMSDataTable()
        MyBase.Tables.Add(Me.tableITEMS)
    End Sub

    Public ReadOnly Property ITEMS() As ITEMSDataTable
        Get
            Return Me.tableITEMS
        End Get
    End Property

    Public Delegate Sub ITEMSRowChangeEventHandler(ByVal sender As Object, ByVal e As ITEMSRowChangeEvent)

    Partial Public Class ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ITEMSRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnCODIGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnUNIDAD_MEDIDA As Global.System.Data.DataColumn
        Private columnCANTIDAD As Global.System.Data.DataColumn
        Private columnCANTIDAD_ANTERIOR As Global.System.Data.DataColumn
        Private columnKM_ANTERIOR As Global.System.Data.DataColumn
        Private columnPRECIO_NETO_COMPRA As Global.System.Data.DataColumn
        Private columnFECHA_PRECIO_COMPRA As Global.System.Data.DataColumn
        Private columnREGISTRO_ASIENTOS_COSTOS_CONCEPTOS As Global.System.Data.DataColumn
        Private columnBULTO As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ITEMS"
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

        Public ReadOnly Property CANTIDADColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD
            End Get
        End Property

        Public ReadOnly Property CANTIDAD_ANTERIORColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCANTIDAD_ANTERIOR
            End Get
        End Property

        Public ReadOnly Property KM_ANTERIORColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnKM_ANTERIOR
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
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnCANTIDAD_ANTERIOR = MyBase.Columns("CANTIDAD_ANTERIOR")
            Me.columnKM_ANTERIOR = MyBase.Columns("KM_ANTERIOR")
            Me.columnPRECIO_NETO_COMPRA = MyBase.Columns("PRECIO_NETO_COMPRA")
            Me.columnFECHA_PRECIO_COMPRA = MyBase.Columns("FECHA_PRECIO_COMPRA")
            Me.columnREGISTRO_ASIENTOS_COSTOS_CONCEPTOS = MyBase.Columns("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS")
            Me.columnBULTO = MyBase.Columns("BULTO")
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
            Me.columnCANTIDAD = New Global.System.Data.DataColumn("CANTIDAD", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD)
            Me.columnCANTIDAD_ANTERIOR = New Global.System.Data.DataColumn("CANTIDAD_ANTERIOR", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_ANTERIOR)
            Me.columnKM_ANTERIOR = New Global.System.Data.DataColumn("KM_ANTERIOR", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnKM_ANTERIOR)
            Me.columnPRECIO_NETO_COMPRA = New Global.System.Data.DataColumn("PRECIO_NETO_COMPRA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO_NETO_COMPRA)
            Me.columnFECHA_PRECIO_COMPRA = New Global.System.Data.DataColumn("FECHA_PRECIO_COMPRA", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_PRECIO_COMPRA)
            Me.columnREGISTRO_ASIENTOS_COSTOS_CONCEPTOS = New Global.System.Data.DataColumn("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_ASIENTOS_COSTOS_CONCEPTOS)
            Me.columnBULTO = New Global.System.Data.DataColumn("BULTO", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBULTO)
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

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableITEMS.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableITEMS.RENGLONColumn) = value
            End Set
        End Property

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

        Public Property CANTIDAD_ANTERIOR() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableITEMS.CANTIDAD_ANTERIORColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CANTIDAD_ANTERIOR' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableITEMS.CANTIDAD_ANTERIORColumn) = value
            End Set
        End Property

        Public Property KM_ANTERIOR() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableITEMS.KM_ANTERIORColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'KM_ANTERIOR' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableITEMS.KM_ANTERIORColumn) = value
            End Set
        End Property

        Public Property PRECIO_NETO_COMPRA() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableITEMS.PRECIO_NETO_COMPRAColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PRECIO_NETO_COMPRA' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableITEMS.PRECIO_NETO_COMPRAColumn) = value
            End Set
        End Property

        Public Property FECHA_PRECIO_COMPRA() As Date
            Get
                Try
                    Return CType(Me(Me.tableITEMS.FECHA_PRECIO_COMPRAColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_PRECIO_COMPRA' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableITEMS.FECHA_PRECIO_COMPRAColumn) = value
            End Set
        End Property

        Public Property REGISTRO_ASIENTOS_COSTOS_CONCEPTOS() As Integer
            Get
                Try
                    Return CType(Me(Me.tableITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_ASIENTOS_COSTOS_CONCEPTOS' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn) = value
            End Set
        End Property

        Public Property BULTO() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableITEMS.BULTOColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BULTO' in table 'ITEMS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableITEMS.BULTOColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableITEMS.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableITEMS.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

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

        Public Function IsCANTIDAD_ANTERIORNull() As Boolean
            Return Me.IsNull(Me.tableITEMS.CANTIDAD_ANTERIORColumn)
        End Function

        Public Sub SetCANTIDAD_ANTERIORNull()
            Me(Me.tableITEMS.CANTIDAD_ANTERIORColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsKM_ANTERIORNull() As Boolean
            Return Me.IsNull(Me.tableITEMS.KM_ANTERIORColumn)
        End Function

        Public Sub SetKM_ANTERIORNull()
            Me(Me.tableITEMS.KM_ANTERIORColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPRECIO_NETO_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableITEMS.PRECIO_NETO_COMPRAColumn)
        End Function

        Public Sub SetPRECIO_NETO_COMPRANull()
            Me(Me.tableITEMS.PRECIO_NETO_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_PRECIO_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableITEMS.FECHA_PRECIO_COMPRAColumn)
        End Function

        Public Sub SetFECHA_PRECIO_COMPRANull()
            Me(Me.tableITEMS.FECHA_PRECIO_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull() As Boolean
            Return Me.IsNull(Me.tableITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn)
        End Function

        Public Sub SetREGISTRO_ASIENTOS_COSTOS_CONCEPTOSNull()
            Me(Me.tableITEMS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOSColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBULTONull() As Boolean
            Return Me.IsNull(Me.tableITEMS.BULTOColumn)
        End Function

        Public Sub SetBULTONull()
            Me(Me.tableITEMS.BULTOColumn) = Global.System.Convert.DBNull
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

End Class
