Partial Public Class DataSetVENTAS_FACTURAS
    Inherits Global.System.Data.DataSet
    
    Partial Public Class VENTAS_FACTURAS_ITEMSRow
        Inherits Global.System.Data.DataRow
        
        Private tableVENTAS_FACTURAS_ITEMS As VENTAS_FACTURAS_ITEMSDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property UNIDAD_MEDIDA() As String
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.UNIDAD_MEDIDAColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'UNIDAD_MEDIDA' de la tabla 'VENTAS_FACTURAS_ITEMS' es DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.UNIDAD_MEDIDAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CANTIDAD() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.CANTIDADColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'CANTIDAD' de la tabla 'VENTAS_FACTURAS_ITEMS' es DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.CANTIDADColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property PRECIO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.PRECIOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'PRECIO' de la tabla 'VENTAS_FACTURAS_ITEMS' es DBNull"& _ 
                            ".", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.PRECIOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property PRECIO_NETO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.PRECIO_NETOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'PRECIO_NETO' de la tabla 'VENTAS_FACTURAS_ITEMS' es D"& _ 
                            "BNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.PRECIO_NETOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property PRECIO_TABLA_ITEMS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.PRECIO_TABLA_ITEMSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'PRECIO_TABLA_ITEMS' de la tabla 'VENTAS_FACTURAS_ITEMS'"& _ 
                            " es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.PRECIO_TABLA_ITEMSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property PORCENTAJE_BONIFICACION() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.PORCENTAJE_BONIFICACIONColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'PORCENTAJE_BONIFICACION' de la tabla 'VENTAS_FACTURAS_"& _ 
                            "ITEMS' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.PORCENTAJE_BONIFICACIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property TIPO_PORCENTAJE_IVA() As Byte
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.TIPO_PORCENTAJE_IVAColumn),Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'TIPO_PORCENTAJE_IVA' de la tabla 'VENTAS_FACTURAS_ITEM"& _ 
                            "S' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.TIPO_PORCENTAJE_IVAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property PORCENTAJE_IVA() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.PORCENTAJE_IVAColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'PORCENTAJE_IVA' de la tabla 'VENTAS_FACTURAS_ITEMS' es"& _ 
                            " DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.PORCENTAJE_IVAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property PORCENTAJE_IMPUESTO_INTERNO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'PORCENTAJE_IMPUESTO_INTERNO' de la tabla 'VENTAS_FACTUR"& _ 
                            "AS_ITEMS' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.PORCENTAJE_IMPUESTO_INTERNOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPUESTO_INTERNO_FIJO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPUESTO_INTERNO_FIJOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPUESTO_INTERNO_FIJO' de la tabla 'VENTAS_FACTURAS_"& _ 
                            "ITEMS' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPUESTO_INTERNO_FIJOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPUESTO_ICLYGN() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPUESTO_ICLYGN' de la tabla 'VENTAS_FACTURAS_ITEMS' e"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTO_ICLYGNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPUESTO_TH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTO_THColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPUESTO_TH' de la tabla 'VENTAS_FACTURAS_ITEMS' es DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTO_THColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_BONIFICACION() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_BONIFICACIONColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_BONIFICACION' de la tabla 'VENTAS_FACTURAS_ITE"& _ 
                            "MS' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_BONIFICACIONColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_DESCUENTO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_DESCUENTOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_DESCUENTO' de la tabla 'VENTAS_FACTURAS_ITEMS"& _ 
                            "' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_DESCUENTOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_GRAVADO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_GRAVADOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_GRAVADO' de la tabla 'VENTAS_FACTURAS_ITEMS' "& _ 
                            "es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_GRAVADOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_EXENTO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_EXENTOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_EXENTO' de la tabla 'VENTAS_FACTURAS_ITEMS' e"& _ 
                            "s DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_EXENTOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_NO_GRAVADO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_NO_GRAVADOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_NO_GRAVADO' de la tabla 'VENTAS_FACTURAS_ITEM"& _ 
                            "S' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_NO_GRAVADOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_IVA() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_IVAColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_IVA' de la tabla 'VENTAS_FACTURAS_ITEMS' es DB"& _ 
                            "Null.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_IVAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_IMPUESTOS_INTERNOS() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_IMPUESTOS_INTERNOS' de la tabla 'VENTAS_FACTUR"& _ 
                            "AS_ITEMS' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTOS_INTERNOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_IMPUESTO_ICLYGN() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS._IMPORTE_IMPUESTO_ICLYGNColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_IMPUESTO_ICLYGN' de la tabla 'VENTAS_FACTURAS_"& _ 
                            "ITEMS' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS._IMPORTE_IMPUESTO_ICLYGNColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_IMPUESTO_TH() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS._IMPORTE_IMPUESTO_THColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_IMPUESTO_TH' de la tabla 'VENTAS_FACTURAS_ITEM"& _ 
                            "S' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS._IMPORTE_IMPUESTO_THColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO' de la tabla 'VENT"& _ 
                            "AS_FACTURAS_ITEMS' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property IMPORTE_TOTAL() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_TOTALColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'IMPORTE_TOTAL' de la tabla 'VENTAS_FACTURAS_ITEMS' es "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.IMPORTE_TOTALColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CANTIDAD_REMITIDO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.CANTIDAD_REMITIDOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'CANTIDAD_REMITIDO' de la tabla 'VENTAS_FACTURAS_ITEMS'"& _ 
                            " es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.CANTIDAD_REMITIDOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CANTIDAD_ANULADO() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.CANTIDAD_ANULADOColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'CANTIDAD_ANULADO' de la tabla 'VENTAS_FACTURAS_ITEMS'"& _ 
                            " es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.CANTIDAD_ANULADOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CODIGO_ACTIVIDAD() As String
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.CODIGO_ACTIVIDADColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'CODIGO_ACTIVIDAD' de la tabla 'VENTAS_FACTURAS_ITEMS' "& _ 
                            "es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.CODIGO_ACTIVIDADColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property CODIGO_LISTA_PRECIOS() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.CODIGO_LISTA_PRECIOSColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'CODIGO_LISTA_PRECIOS' de la tabla 'VENTAS_FACTURAS_ITE"& _ 
                            "MS' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.CODIGO_LISTA_PRECIOSColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property PRECIO_COMPRA() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.PRECIO_COMPRAColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'PRECIO_COMPRA' de la tabla 'VENTAS_FACTURAS_ITEMS' es "& _ 
                            "DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.PRECIO_COMPRAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property FECHA_PRECIO_COMPRA() As Date
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.FECHA_PRECIO_COMPRAColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'FECHA_PRECIO_COMPRA' de la tabla 'VENTAS_FACTURAS_ITEM"& _ 
                            "S' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.FECHA_PRECIO_COMPRAColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property BULTO() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.BULTOColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'BULTO' de la tabla 'VENTAS_FACTURAS_ITEMS' es DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.BULTOColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "15.0.0.0")>  _
        Public Property NUMERO_LOTE() As String
            Get
                Try 
                    Return CType(Me(Me.tableVENTAS_FACTURAS_ITEMS.NUMERO_LOTEColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("El valor de la columna 'NUMERO_LOTE' de la tabla 'VENTAS_FACTURAS_ITEMS' es DBN"& _ 
                            "ull.", e)
                End Try
            End Get
            Set
                Me(Me.tableVENTAS_FACTURAS_ITEMS.NUMERO_LOTEColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
