Option Strict Off
Option Explicit On

Partial Public Class DataSetVENTAS_PRESUPUESTOS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class VENTAS_PRESUPUESTOS_ITEMSDataTable
        Inherits Global.System.Data.TypedTableBase(Of VENTAS_PRESUPUESTOS_ITEMSRow)
        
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
            Me.columnIMPORTE_TOTAL = MyBase.Columns("IMPORTE_TOTAL")
            Me.columnCODIGO_ACTIVIDAD = MyBase.Columns("CODIGO_ACTIVIDAD")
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
            Me.columnIMPORTE_TOTAL = New Global.System.Data.DataColumn("IMPORTE_TOTAL", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_TOTAL)
            Me.columnCODIGO_ACTIVIDAD = New Global.System.Data.DataColumn("CODIGO_ACTIVIDAD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_ACTIVIDAD)
            Me.columnTIPO_ITEM_STOCK = New Global.System.Data.DataColumn("TIPO_ITEM_STOCK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_ITEM_STOCK)
            Me.columnIMPORTE_NO_GRAVADO.Caption = "IMPORTE_EXENTO"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Function NewVENTAS_PRESUPUESTOS_ITEMSRow() As VENTAS_PRESUPUESTOS_ITEMSRow
            Return CType(Me.NewRow,VENTAS_PRESUPUESTOS_ITEMSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New VENTAS_PRESUPUESTOS_ITEMSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(VENTAS_PRESUPUESTOS_ITEMSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent VENTAS_PRESUPUESTOS_ITEMSRowChanged(Me, New VENTAS_PRESUPUESTOS_ITEMSRowChangeEvent(CType(e.Row,VENTAS_PRESUPUESTOS_ITEMSRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent VENTAS_PRESUPUESTOS_ITEMSRowChanging(Me, New VENTAS_PRESUPUESTOS_ITEMSRowChangeEvent(CType(e.Row,VENTAS_PRESUPUESTOS_ITEMSRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent VENTAS_PRESUPUESTOS_ITEMSRowDeleted(Me, New VENTAS_PRESUPUESTOS_ITEMSRowChangeEvent(CType(e.Row,VENTAS_PRESUPUESTOS_ITEMSRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent VENTAS_PRESUPUESTOS_ITEMSRowDeleting(Me, New VENTAS_PRESUPUESTOS_ITEMSRowChangeEvent(CType(e.Row,VENTAS_PRESUPUESTOS_ITEMSRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Sub RemoveVENTAS_PRESUPUESTOS_ITEMSRow(ByVal row As VENTAS_PRESUPUESTOS_ITEMSRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DataSetVENTAS_PRESUPUESTOS = New DataSetVENTAS_PRESUPUESTOS()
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
            attribute2.FixedValue = "VENTAS_PRESUPUESTOS_ITEMSDataTable"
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
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class MEDIOS_PAGODataTable
        Inherits Global.System.Data.TypedTableBase(Of MEDIOS_PAGORow)
        
        Private columnRENGLON As Global.System.Data.DataColumn
        
        Private columnTIPO_MEDIO_PAGO As Global.System.Data.DataColumn
        
        Private columnDESCRIPCION_TIPO_MEDIO_PAGO As Global.System.Data.DataColumn
        
        Private columnCODIGO As Global.System.Data.DataColumn
        
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        
        Private columnDETALLE As Global.System.Data.DataColumn
        
        Private columnCODIGO_CUENTA As Global.System.Data.DataColumn
        
        Private columnDESCRIPCION_CUENTA As Global.System.Data.DataColumn
        
        Private columnESTADO_CONCILIACION As Global.System.Data.DataColumn
        
        Private columnIMPORTE As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "MEDIOS_PAGO"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property TIPO_MEDIO_PAGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_MEDIO_PAGO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property DESCRIPCION_TIPO_MEDIO_PAGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION_TIPO_MEDIO_PAGO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property CODIGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property DESCRIPCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property DETALLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDETALLE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property CODIGO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_CUENTA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property DESCRIPCION_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION_CUENTA
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property ESTADO_CONCILIACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnESTADO_CONCILIACION
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As MEDIOS_PAGORow
            Get
                Return CType(Me.Rows(index),MEDIOS_PAGORow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event MEDIOS_PAGORowChanging As MEDIOS_PAGORowChangeEventHandler
        
    End Class
    
End Class
