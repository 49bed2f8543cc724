Partial Public Class DataSetVENTAS_FACTURAS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class VENTAS_FACTURAS_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_FACTURAS_ITEMSRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event VENTAS_FACTURAS_ITEMSRowDeleted As VENTAS_FACTURAS_ITEMSRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overloads Sub AddVENTAS_FACTURAS_ITEMSRow(ByVal row As VENTAS_FACTURAS_ITEMSRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overloads Function AddVENTAS_FACTURAS_ITEMSRow( _
                    ByVal RENGLON As Short,  _
                    ByVal CODIGO As String,  _
                    ByVal DESCRIPCION As String,  _
                    ByVal TIPO_UNIDAD_MEDIDA As Short,  _
                    ByVal UNIDAD_MEDIDA As String,  _
                    ByVal CANTIDAD As Decimal,  _
                    ByVal PRECIO As Decimal,  _
                    ByVal PRECIO_NETO As Decimal,  _
                    ByVal PRECIO_TABLA_ITEMS As Decimal,  _
                    ByVal PORCENTAJE_BONIFICACION As Decimal,  _
                    ByVal TIPO_PORCENTAJE_IVA As Byte,  _
                    ByVal PORCENTAJE_IVA As Decimal,  _
                    ByVal PORCENTAJE_IMPUESTO_INTERNO As Decimal,  _
                    ByVal IMPUESTO_INTERNO_FIJO As Decimal,  _
                    ByVal IMPUESTO_ICLYGN As Decimal,  _
                    ByVal IMPUESTO_TH As Decimal,  _
                    ByVal IMPORTE_BONIFICACION As Decimal,  _
                    ByVal IMPORTE_DESCUENTO As Decimal,  _
                    ByVal IMPORTE_GRAVADO As Decimal,  _
                    ByVal IMPORTE_EXENTO As Decimal,  _
                    ByVal IMPORTE_NO_GRAVADO As Decimal,  _
                    ByVal IMPORTE_IVA As Decimal,  _
                    ByVal IMPORTE_IMPUESTOS_INTERNOS As Decimal,  _
                    ByVal IMPORTE_IMPUESTO_ICLYGN As Decimal,  _
                    ByVal IMPORTE_IMPUESTO_TH As Decimal,  _
                    ByVal IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO As Decimal,  _
                    ByVal IMPORTE_TOTAL As Decimal,  _
                    ByVal CANTIDAD_REMITIDO As Decimal,  _
                    ByVal CANTIDAD_ANULADO As Decimal,  _
                    ByVal CODIGO_ACTIVIDAD As String,  _
                    ByVal CODIGO_LISTA_PRECIOS As Integer,  _
                    ByVal PRECIO_COMPRA As Decimal,  _
                    ByVal FECHA_PRECIO_COMPRA As Date,  _
                    ByVal BULTO As Boolean,  _
                    ByVal NUMERO_LOTE As String,  _
                    ByVal TIPO_ITEM_STOCK As String) As VENTAS_FACTURAS_ITEMSRow
            Dim rowVENTAS_FACTURAS_ITEMSRow As VENTAS_FACTURAS_ITEMSRow = CType(Me.NewRow,VENTAS_FACTURAS_ITEMSRow)
            Dim columnValuesArray() As Object = New Object() {RENGLON, CODIGO, DESCRIPCION, TIPO_UNIDAD_MEDIDA, UNIDAD_MEDIDA, CANTIDAD, PRECIO, PRECIO_NETO, PRECIO_TABLA_ITEMS, PORCENTAJE_BONIFICACION, TIPO_PORCENTAJE_IVA, PORCENTAJE_IVA, PORCENTAJE_IMPUESTO_INTERNO, IMPUESTO_INTERNO_FIJO, IMPUESTO_ICLYGN, IMPUESTO_TH, IMPORTE_BONIFICACION, IMPORTE_DESCUENTO, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, IMPORTE_TOTAL, CANTIDAD_REMITIDO, CANTIDAD_ANULADO, CODIGO_ACTIVIDAD, CODIGO_LISTA_PRECIOS, PRECIO_COMPRA, FECHA_PRECIO_COMPRA, BULTO, NUMERO_LOTE, TIPO_ITEM_STOCK}
            rowVENTAS_FACTURAS_ITEMSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowVENTAS_FACTURAS_ITEMSRow)
            Return rowVENTAS_FACTURAS_ITEMSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As VENTAS_FACTURAS_ITEMSDataTable = CType(MyBase.Clone,VENTAS_FACTURAS_ITEMSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New VENTAS_FACTURAS_ITEMSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnCODIGO = MyBase.Columns("CODIGO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnTIPO_UNIDAD_MEDIDA = MyBase.Columns("TIPO_UNIDAD_MEDIDA")
            Me.columnUNIDAD_MEDIDA = MyBase.Columns("UNIDAD_MEDIDA")
            Me.columnCANTIDAD = MyBase.Columns("CANTIDAD")
            Me.columnPRECIO = MyBase.Columns("PRECIO")
            Me.columnPRECIO_NETO = MyBase.Columns("PRECIO_NETO")
            Me.columnPRECIO_TABLA_ITEMS = MyBase.Columns("PRECIO_TABLA_ITEMS")
            Me.columnPORCENTAJE_BONIFICACION = MyBase.Columns("PORCENTAJE_BONIFICACION")
            Me.columnTIPO_PORCENTAJE_IVA = MyBase.Columns("TIPO_PORCENTAJE_IVA")
            Me.columnPORCENTAJE_IVA = MyBase.Columns("PORCENTAJE_IVA")
            Me.columnPORCENTAJE_IMPUESTO_INTERNO = MyBase.Columns("PORCENTAJE_IMPUESTO_INTERNO")
            Me.columnIMPUESTO_INTERNO_FIJO = MyBase.Columns("IMPUESTO_INTERNO_FIJO")
            Me.columnIMPORTE_IMPUESTO_ICLYGN = MyBase.Columns("IMPUESTO_ICLYGN")
            Me.columnIMPORTE_IMPUESTO_TH = MyBase.Columns("IMPUESTO_TH")
            Me.columnIMPORTE_BONIFICACION = MyBase.Columns("IMPORTE_BONIFICACION")
            Me.columnIMPORTE_DESCUENTO = MyBase.Columns("IMPORTE_DESCUENTO")
            Me.columnIMPORTE_GRAVADO = MyBase.Columns("IMPORTE_GRAVADO")
            Me.columnIMPORTE_EXENTO = MyBase.Columns("IMPORTE_EXENTO")
            Me.columnIMPORTE_NO_GRAVADO = MyBase.Columns("IMPORTE_NO_GRAVADO")
            Me.columnIMPORTE_IVA = MyBase.Columns("IMPORTE_IVA")
            Me.columnIMPORTE_IMPUESTOS_INTERNOS = MyBase.Columns("IMPORTE_IMPUESTOS_INTERNOS")
            Me._columnIMPORTE_IMPUESTO_ICLYGN = MyBase.Columns("IMPORTE_IMPUESTO_ICLYGN")
            Me._columnIMPORTE_IMPUESTO_TH = MyBase.Columns("IMPORTE_IMPUESTO_TH")
            Me.columnIMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = MyBase.Columns("IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO")
            Me.columnIMPORTE_TOTAL = MyBase.Columns("IMPORTE_TOTAL")
            Me.columnCANTIDAD_REMITIDO = MyBase.Columns("CANTIDAD_REMITIDO")
            Me.columnCANTIDAD_ANULADO = MyBase.Columns("CANTIDAD_ANULADO")
            Me.columnCODIGO_ACTIVIDAD = MyBase.Columns("CODIGO_ACTIVIDAD")
            Me.columnCODIGO_LISTA_PRECIOS = MyBase.Columns("CODIGO_LISTA_PRECIOS")
            Me.columnPRECIO_COMPRA = MyBase.Columns("PRECIO_COMPRA")
            Me.columnFECHA_PRECIO_COMPRA = MyBase.Columns("FECHA_PRECIO_COMPRA")
            Me.columnBULTO = MyBase.Columns("BULTO")
            Me.columnNUMERO_LOTE = MyBase.Columns("NUMERO_LOTE")
            Me.columnTIPO_ITEM_STOCK = MyBase.Columns("TIPO_ITEM_STOCK")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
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
            Me.columnPRECIO = New Global.System.Data.DataColumn("PRECIO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO)
            Me.columnPRECIO_NETO = New Global.System.Data.DataColumn("PRECIO_NETO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO_NETO)
            Me.columnPRECIO_TABLA_ITEMS = New Global.System.Data.DataColumn("PRECIO_TABLA_ITEMS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO_TABLA_ITEMS)
            Me.columnPORCENTAJE_BONIFICACION = New Global.System.Data.DataColumn("PORCENTAJE_BONIFICACION", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_BONIFICACION)
            Me.columnTIPO_PORCENTAJE_IVA = New Global.System.Data.DataColumn("TIPO_PORCENTAJE_IVA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_PORCENTAJE_IVA)
            Me.columnPORCENTAJE_IVA = New Global.System.Data.DataColumn("PORCENTAJE_IVA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_IVA)
            Me.columnPORCENTAJE_IMPUESTO_INTERNO = New Global.System.Data.DataColumn("PORCENTAJE_IMPUESTO_INTERNO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE_IMPUESTO_INTERNO)
            Me.columnIMPUESTO_INTERNO_FIJO = New Global.System.Data.DataColumn("IMPUESTO_INTERNO_FIJO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPUESTO_INTERNO_FIJO)
            Me.columnIMPORTE_IMPUESTO_ICLYGN = New Global.System.Data.DataColumn("IMPUESTO_ICLYGN", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.columnIMPORTE_IMPUESTO_ICLYGN.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "IMPORTE_IMPUESTO_ICLYGNColumn")
            Me.columnIMPORTE_IMPUESTO_ICLYGN.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columnIMPORTE_IMPUESTO_ICLYGN")
            Me.columnIMPORTE_IMPUESTO_ICLYGN.ExtendedProperties.Add("Generator_UserColumnName", "IMPUESTO_ICLYGN")
            MyBase.Columns.Add(Me.columnIMPORTE_IMPUESTO_ICLYGN)
            Me.columnIMPORTE_IMPUESTO_TH = New Global.System.Data.DataColumn("IMPUESTO_TH", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me.columnIMPORTE_IMPUESTO_TH.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "IMPORTE_IMPUESTO_THColumn")
            Me.columnIMPORTE_IMPUESTO_TH.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "columnIMPORTE_IMPUESTO_TH")
            Me.columnIMPORTE_IMPUESTO_TH.ExtendedProperties.Add("Generator_UserColumnName", "IMPUESTO_TH")
            MyBase.Columns.Add(Me.columnIMPORTE_IMPUESTO_TH)
            Me.columnIMPORTE_BONIFICACION = New Global.System.Data.DataColumn("IMPORTE_BONIFICACION", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_BONIFICACION)
            Me.columnIMPORTE_DESCUENTO = New Global.System.Data.DataColumn("IMPORTE_DESCUENTO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_DESCUENTO)
            Me.columnIMPORTE_GRAVADO = New Global.System.Data.DataColumn("IMPORTE_GRAVADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_GRAVADO)
            Me.columnIMPORTE_EXENTO = New Global.System.Data.DataColumn("IMPORTE_EXENTO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_EXENTO)
            Me.columnIMPORTE_NO_GRAVADO = New Global.System.Data.DataColumn("IMPORTE_NO_GRAVADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_NO_GRAVADO)
            Me.columnIMPORTE_IVA = New Global.System.Data.DataColumn("IMPORTE_IVA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_IVA)
            Me.columnIMPORTE_IMPUESTOS_INTERNOS = New Global.System.Data.DataColumn("IMPORTE_IMPUESTOS_INTERNOS", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_IMPUESTOS_INTERNOS)
            Me._columnIMPORTE_IMPUESTO_ICLYGN = New Global.System.Data.DataColumn("IMPORTE_IMPUESTO_ICLYGN", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me._columnIMPORTE_IMPUESTO_ICLYGN.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "_IMPORTE_IMPUESTO_ICLYGNColumn")
            Me._columnIMPORTE_IMPUESTO_ICLYGN.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "_columnIMPORTE_IMPUESTO_ICLYGN")
            Me._columnIMPORTE_IMPUESTO_ICLYGN.ExtendedProperties.Add("Generator_UserColumnName", "IMPORTE_IMPUESTO_ICLYGN")
            MyBase.Columns.Add(Me._columnIMPORTE_IMPUESTO_ICLYGN)
            Me._columnIMPORTE_IMPUESTO_TH = New Global.System.Data.DataColumn("IMPORTE_IMPUESTO_TH", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            Me._columnIMPORTE_IMPUESTO_TH.ExtendedProperties.Add("Generator_ColumnPropNameInTable", "_IMPORTE_IMPUESTO_THColumn")
            Me._columnIMPORTE_IMPUESTO_TH.ExtendedProperties.Add("Generator_ColumnVarNameInTable", "_columnIMPORTE_IMPUESTO_TH")
            Me._columnIMPORTE_IMPUESTO_TH.ExtendedProperties.Add("Generator_UserColumnName", "IMPORTE_IMPUESTO_TH")
            MyBase.Columns.Add(Me._columnIMPORTE_IMPUESTO_TH)
            Me.columnIMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = New Global.System.Data.DataColumn("IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO)
            Me.columnIMPORTE_TOTAL = New Global.System.Data.DataColumn("IMPORTE_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_TOTAL)
            Me.columnCANTIDAD_REMITIDO = New Global.System.Data.DataColumn("CANTIDAD_REMITIDO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_REMITIDO)
            Me.columnCANTIDAD_ANULADO = New Global.System.Data.DataColumn("CANTIDAD_ANULADO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCANTIDAD_ANULADO)
            Me.columnCODIGO_ACTIVIDAD = New Global.System.Data.DataColumn("CODIGO_ACTIVIDAD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_ACTIVIDAD)
            Me.columnCODIGO_LISTA_PRECIOS = New Global.System.Data.DataColumn("CODIGO_LISTA_PRECIOS", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_LISTA_PRECIOS)
            Me.columnPRECIO_COMPRA = New Global.System.Data.DataColumn("PRECIO_COMPRA", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPRECIO_COMPRA)
            Me.columnFECHA_PRECIO_COMPRA = New Global.System.Data.DataColumn("FECHA_PRECIO_COMPRA", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_PRECIO_COMPRA)
            Me.columnBULTO = New Global.System.Data.DataColumn("BULTO", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBULTO)
            Me.columnNUMERO_LOTE = New Global.System.Data.DataColumn("NUMERO_LOTE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOTE)
            Me.columnTIPO_ITEM_STOCK = New Global.System.Data.DataColumn("TIPO_ITEM_STOCK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_ITEM_STOCK)
            Me.columnIMPORTE_NO_GRAVADO.Caption = "IMPORTE_NO_GRAVADO"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Function NewVENTAS_FACTURAS_ITEMSRow() As VENTAS_FACTURAS_ITEMSRow
            Return CType(Me.NewRow,VENTAS_FACTURAS_ITEMSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_FACTURAS_ITEMSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_FACTURAS_ITEMSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.VENTAS_FACTURAS_ITEMSRowChangedEvent) Is Nothing) Then
                RaiseEvent VENTAS_FACTURAS_ITEMSRowChanged(Me, New VENTAS_FACTURAS_ITEMSRowChangeEvent(CType(e.Row,VENTAS_FACTURAS_ITEMSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.VENTAS_FACTURAS_ITEMSRowChangingEvent) Is Nothing) Then
                RaiseEvent VENTAS_FACTURAS_ITEMSRowChanging(Me, New VENTAS_FACTURAS_ITEMSRowChangeEvent(CType(e.Row,VENTAS_FACTURAS_ITEMSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.VENTAS_FACTURAS_ITEMSRowDeletedEvent) Is Nothing) Then
                RaiseEvent VENTAS_FACTURAS_ITEMSRowDeleted(Me, New VENTAS_FACTURAS_ITEMSRowChangeEvent(CType(e.Row,VENTAS_FACTURAS_ITEMSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.VENTAS_FACTURAS_ITEMSRowDeletingEvent) Is Nothing) Then
                RaiseEvent VENTAS_FACTURAS_ITEMSRowDeleting(Me, New VENTAS_FACTURAS_ITEMSRowChangeEvent(CType(e.Row,VENTAS_FACTURAS_ITEMSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Sub RemoveVENTAS_FACTURAS_ITEMSRow(ByVal row As VENTAS_FACTURAS_ITEMSRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DataSetVENTAS_FACTURAS = New DataSetVENTAS_FACTURAS()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "VENTAS_FACTURAS_ITEMSDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
End Class
