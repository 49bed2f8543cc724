Option Strict Off
Option Explicit On

Partial Public Class DataSetASIENTOS_TESORERIA
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow)
        
        Private columnCODIGO_BANCO As Global.System.Data.DataColumn
        
        Private columnCODIGO_SUCURSAL As Global.System.Data.DataColumn
        
        Private columnNUMERO_CUENTA As Global.System.Data.DataColumn
        
        Private columnBANCO As Global.System.Data.DataColumn
        
        Private columnTIPO_CLAUSULA As Global.System.Data.DataColumn
        
        Private columnNUMERO_CHEQUE As Global.System.Data.DataColumn
        
        Private columnFECHA_EMISION As Global.System.Data.DataColumn
        
        Private columnFECHA_COBRO As Global.System.Data.DataColumn
        
        Private columnIMPORTE As Global.System.Data.DataColumn
        
        Private columnREGISTRO_INTERNO As Global.System.Data.DataColumn
        
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn
        
        Private columnTIPO_ENTREGA As Global.System.Data.DataColumn
        
        Private columnDEPOSITO_CODIGO_BANCO As Global.System.Data.DataColumn
        
        Private columnDEPOSITO_CODIGO_SUCURSAL As Global.System.Data.DataColumn
        
        Private columnDEPOSITO_NOMBRE_BANCO As Global.System.Data.DataColumn
        
        Private columnDEPOSITO_NUMERO_CUENTA As Global.System.Data.DataColumn
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChanging As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChanged As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowDeleting As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowDeleted As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overloads Sub AddASIENTOS_TESORERIA_CHEQUES_PROPIOSRow(ByVal row As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overloads Function AddASIENTOS_TESORERIA_CHEQUES_PROPIOSRow(ByVal CODIGO_BANCO As String, ByVal CODIGO_SUCURSAL As String, ByVal NUMERO_CUENTA As String, ByVal BANCO As String, ByVal TIPO_CLAUSULA As Byte, ByVal NUMERO_CHEQUE As String, ByVal FECHA_EMISION As Date, ByVal FECHA_COBRO As Object, ByVal IMPORTE As Decimal, ByVal REGISTRO_INTERNO As Integer, ByVal RENGLON_IMPUTACION As Integer, ByVal TIPO_ENTREGA As Byte, ByVal DEPOSITO_CODIGO_BANCO As String, ByVal DEPOSITO_CODIGO_SUCURSAL As String, ByVal DEPOSITO_NOMBRE_BANCO As String, ByVal DEPOSITO_NUMERO_CUENTA As String) As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow
            Dim rowASIENTOS_TESORERIA_CHEQUES_PROPIOSRow As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow = CType(Me.NewRow,ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow)
            Dim columnValuesArray() As Object = New Object() {CODIGO_BANCO, CODIGO_SUCURSAL, NUMERO_CUENTA, BANCO, TIPO_CLAUSULA, NUMERO_CHEQUE, FECHA_EMISION, FECHA_COBRO, IMPORTE, REGISTRO_INTERNO, RENGLON_IMPUTACION, TIPO_ENTREGA, DEPOSITO_CODIGO_BANCO, DEPOSITO_CODIGO_SUCURSAL, DEPOSITO_NOMBRE_BANCO, DEPOSITO_NUMERO_CUENTA}
            rowASIENTOS_TESORERIA_CHEQUES_PROPIOSRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowASIENTOS_TESORERIA_CHEQUES_PROPIOSRow)
            Return rowASIENTOS_TESORERIA_CHEQUES_PROPIOSRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable = CType(MyBase.Clone,ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnCODIGO_BANCO = MyBase.Columns("CODIGO_BANCO")
            Me.columnCODIGO_SUCURSAL = MyBase.Columns("CODIGO_SUCURSAL")
            Me.columnNUMERO_CUENTA = MyBase.Columns("NUMERO_CUENTA")
            Me.columnBANCO = MyBase.Columns("BANCO")
            Me.columnTIPO_CLAUSULA = MyBase.Columns("TIPO_CLAUSULA")
            Me.columnNUMERO_CHEQUE = MyBase.Columns("NUMERO_CHEQUE")
            Me.columnFECHA_EMISION = MyBase.Columns("FECHA_EMISION")
            Me.columnFECHA_COBRO = MyBase.Columns("FECHA_COBRO")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnREGISTRO_INTERNO = MyBase.Columns("REGISTRO_INTERNO")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
            Me.columnTIPO_ENTREGA = MyBase.Columns("TIPO_ENTREGA")
            Me.columnDEPOSITO_CODIGO_BANCO = MyBase.Columns("DEPOSITO_CODIGO_BANCO")
            Me.columnDEPOSITO_CODIGO_SUCURSAL = MyBase.Columns("DEPOSITO_CODIGO_SUCURSAL")
            Me.columnDEPOSITO_NOMBRE_BANCO = MyBase.Columns("DEPOSITO_NOMBRE_BANCO")
            Me.columnDEPOSITO_NUMERO_CUENTA = MyBase.Columns("DEPOSITO_NUMERO_CUENTA")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Private Sub InitClass()
            Me.columnCODIGO_BANCO = New Global.System.Data.DataColumn("CODIGO_BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_BANCO)
            Me.columnCODIGO_SUCURSAL = New Global.System.Data.DataColumn("CODIGO_SUCURSAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_SUCURSAL)
            Me.columnNUMERO_CUENTA = New Global.System.Data.DataColumn("NUMERO_CUENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CUENTA)
            Me.columnBANCO = New Global.System.Data.DataColumn("BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBANCO)
            Me.columnTIPO_CLAUSULA = New Global.System.Data.DataColumn("TIPO_CLAUSULA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CLAUSULA)
            Me.columnNUMERO_CHEQUE = New Global.System.Data.DataColumn("NUMERO_CHEQUE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CHEQUE)
            Me.columnFECHA_EMISION = New Global.System.Data.DataColumn("FECHA_EMISION", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_EMISION)
            Me.columnFECHA_COBRO = New Global.System.Data.DataColumn("FECHA_COBRO", GetType(Object), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_COBRO)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnREGISTRO_INTERNO = New Global.System.Data.DataColumn("REGISTRO_INTERNO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_INTERNO)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
            Me.columnTIPO_ENTREGA = New Global.System.Data.DataColumn("TIPO_ENTREGA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_ENTREGA)
            Me.columnDEPOSITO_CODIGO_BANCO = New Global.System.Data.DataColumn("DEPOSITO_CODIGO_BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEPOSITO_CODIGO_BANCO)
            Me.columnDEPOSITO_CODIGO_SUCURSAL = New Global.System.Data.DataColumn("DEPOSITO_CODIGO_SUCURSAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEPOSITO_CODIGO_SUCURSAL)
            Me.columnDEPOSITO_NOMBRE_BANCO = New Global.System.Data.DataColumn("DEPOSITO_NOMBRE_BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEPOSITO_NOMBRE_BANCO)
            Me.columnDEPOSITO_NUMERO_CUENTA = New Global.System.Data.DataColumn("DEPOSITO_NUMERO_CUENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDEPOSITO_NUMERO_CUENTA)
            Me.columnDEPOSITO_CODIGO_BANCO.Caption = "CODIGO_BANCO"
            Me.columnDEPOSITO_CODIGO_SUCURSAL.Caption = "CODIGO_SUCURSAL"
            Me.columnDEPOSITO_NOMBRE_BANCO.Caption = "NOMBRE_BANCO"
            Me.columnDEPOSITO_NUMERO_CUENTA.Caption = "NUMERO_CUENTA"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Function NewASIENTOS_TESORERIA_CHEQUES_PROPIOSRow() As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow
            Return CType(Me.NewRow,ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangedEvent) Is Nothing) Then
                RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChanged(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEvent(CType(e.Row,ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangingEvent) Is Nothing) Then
                RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChanging(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEvent(CType(e.Row,ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowDeletedEvent) Is Nothing) Then
                RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowDeleted(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEvent(CType(e.Row,ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowDeletingEvent) Is Nothing) Then
                RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowDeleting(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEvent(CType(e.Row,ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Sub RemoveASIENTOS_TESORERIA_CHEQUES_PROPIOSRow(ByVal row As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DataSetASIENTOS_TESORERIA = New DataSetASIENTOS_TESORERIA()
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
            attribute2.FixedValue = "ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable"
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
