Option Strict Off
Option Explicit On

Partial Public Class DataSetASIENTOS_TESORERIA
    Inherits Global.System.Data.DataSet

    Private tableASIENTOS_TESORERIA_CHEQUES_PROPIOS As ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable
    Private tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSDataTable
    Private tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSDataTable
    Private tableASIENTOS_TESORERIA_CHEQUES_TERCEROS As ASIENTOS_TESORERIA_CHEQUES_TERCEROSDataTable
    Private tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSDataTable
    Private tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSDataTable
    Private tableASIENTOS_TESORERIA_IMPUTACIONES As ASIENTOS_TESORERIA_IMPUTACIONESDataTable
    Private tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBDataTable
    Private tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSDataTable
    Private tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBDataTable
    Private tableASIENTOS_TESORERIA_TARJETAS_CREDITO As ASIENTOS_TESORERIA_TARJETAS_CREDITODataTable
    Private tableASIENTOS_TESORERIA_TARJETAS_DEBITO As ASIENTOS_TESORERIA_TARJETAS_DEBITODataTable
    Private tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSDataTable
    Private tableASIENTOS_TESORERIA_VALES_COMPRA As ASIENTOS_TESORERIA_VALES_COMPRADataTable

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "DataSetASIENTOS_TESORERIA"
        Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS = New ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS)
        Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS = New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS)
        Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS = New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS)
        Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS = New ASIENTOS_TESORERIA_CHEQUES_TERCEROSDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS)
        Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS = New ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS)
        Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS = New ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS)
        Me.tableASIENTOS_TESORERIA_IMPUTACIONES = New ASIENTOS_TESORERIA_IMPUTACIONESDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_IMPUTACIONES)
        Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB = New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB)
        Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS = New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS)
        Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB = New ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB)
        Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO = New ASIENTOS_TESORERIA_TARJETAS_CREDITODataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO)
        Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO = New ASIENTOS_TESORERIA_TARJETAS_DEBITODataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO)
        Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS = New ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSDataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS)
        Me.tableASIENTOS_TESORERIA_VALES_COMPRA = New ASIENTOS_TESORERIA_VALES_COMPRADataTable()
        MyBase.Tables.Add(Me.tableASIENTOS_TESORERIA_VALES_COMPRA)
    End Sub

    Public ReadOnly Property ASIENTOS_TESORERIA_CHEQUES_PROPIOS() As ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS() As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS() As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_CHEQUES_TERCEROS() As ASIENTOS_TESORERIA_CHEQUES_TERCEROSDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS() As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS() As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_IMPUTACIONES() As ASIENTOS_TESORERIA_IMPUTACIONESDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_IMPUTACIONES
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB() As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS() As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB() As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_TARJETAS_CREDITO() As ASIENTOS_TESORERIA_TARJETAS_CREDITODataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_TARJETAS_DEBITO() As ASIENTOS_TESORERIA_TARJETAS_DEBITODataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS() As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSDataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS
        End Get
    End Property

    Public ReadOnly Property ASIENTOS_TESORERIA_VALES_COMPRA() As ASIENTOS_TESORERIA_VALES_COMPRADataTable
        Get
            Return Me.tableASIENTOS_TESORERIA_VALES_COMPRA
        End Get
    End Property

    Public Delegate Sub ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_CHEQUES_PROPIOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property CODIGO_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_BANCO
            End Get
        End Property

        Public ReadOnly Property CODIGO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property NUMERO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CUENTA
            End Get
        End Property

        Public ReadOnly Property BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBANCO
            End Get
        End Property

        Public ReadOnly Property TIPO_CLAUSULAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CLAUSULA
            End Get
        End Property

        Public ReadOnly Property NUMERO_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CHEQUE
            End Get
        End Property

        Public ReadOnly Property FECHA_EMISIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_EMISION
            End Get
        End Property

        Public ReadOnly Property FECHA_COBROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_COBRO
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property REGISTRO_INTERNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_INTERNO
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property TIPO_ENTREGAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_ENTREGA
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_CODIGO_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_CODIGO_BANCO
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_CODIGO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_CODIGO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_NOMBRE_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_NOMBRE_BANCO
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_NUMERO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_NUMERO_CUENTA
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow)
            End Get
        End Property

    End Class

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_CHEQUES_PROPIOS As ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS = CType(Me.Table, ASIENTOS_TESORERIA_CHEQUES_PROPIOSDataTable)
        End Sub

        Public Property CODIGO_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.CODIGO_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.CODIGO_BANCOColumn) = value
            End Set
        End Property

        Public Property CODIGO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.CODIGO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_SUCURSAL' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.CODIGO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property NUMERO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CUENTA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CUENTAColumn) = value
            End Set
        End Property

        Public Property BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.BANCOColumn) = value
            End Set
        End Property

        Public Property TIPO_CLAUSULA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.TIPO_CLAUSULAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CLAUSULA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.TIPO_CLAUSULAColumn) = value
            End Set
        End Property

        Public Property NUMERO_CHEQUE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CHEQUEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CHEQUE' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CHEQUEColumn) = value
            End Set
        End Property

        Public Property FECHA_EMISION() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.FECHA_EMISIONColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_EMISION' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.FECHA_EMISIONColumn) = value
            End Set
        End Property

        Public Property FECHA_COBRO() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.FECHA_COBROColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_COBRO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.FECHA_COBROColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property REGISTRO_INTERNO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_INTERNOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_INTERNO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_INTERNOColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.RENGLON_IMPUTACIONColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Property TIPO_ENTREGA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.TIPO_ENTREGAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ENTREGA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.TIPO_ENTREGAColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_CODIGO_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_CODIGO_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_CODIGO_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_CODIGO_BANCOColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_CODIGO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_CODIGO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_CODIGO_SUCURSAL' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_CODIGO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_NOMBRE_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_NOMBRE_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_NOMBRE_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_NOMBRE_BANCOColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_NUMERO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_NUMERO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_NUMERO_CUENTA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_NUMERO_CUENTAColumn) = value
            End Set
        End Property

        Public Function IsCODIGO_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.CODIGO_BANCOColumn)
        End Function

        Public Sub SetCODIGO_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.CODIGO_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.CODIGO_SUCURSALColumn)
        End Function

        Public Sub SetCODIGO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.CODIGO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CUENTAColumn)
        End Function

        Public Sub SetNUMERO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.BANCOColumn)
        End Function

        Public Sub SetBANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_CLAUSULANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.TIPO_CLAUSULAColumn)
        End Function

        Public Sub SetTIPO_CLAUSULANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.TIPO_CLAUSULAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CHEQUEColumn)
        End Function

        Public Sub SetNUMERO_CHEQUENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.NUMERO_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_EMISIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.FECHA_EMISIONColumn)
        End Function

        Public Sub SetFECHA_EMISIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.FECHA_EMISIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_COBRONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.FECHA_COBROColumn)
        End Function

        Public Sub SetFECHA_COBRONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.FECHA_COBROColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_INTERNONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_INTERNOColumn)
        End Function

        Public Sub SetREGISTRO_INTERNONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.REGISTRO_INTERNOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_ENTREGANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.TIPO_ENTREGAColumn)
        End Function

        Public Sub SetTIPO_ENTREGANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.TIPO_ENTREGAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_CODIGO_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_CODIGO_BANCOColumn)
        End Function

        Public Sub SetDEPOSITO_CODIGO_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_CODIGO_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_CODIGO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_CODIGO_SUCURSALColumn)
        End Function

        Public Sub SetDEPOSITO_CODIGO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_CODIGO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_NOMBRE_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_NOMBRE_BANCOColumn)
        End Function

        Public Sub SetDEPOSITO_NOMBRE_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_NOMBRE_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_NUMERO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_NUMERO_CUENTAColumn)
        End Function

        Public Sub SetDEPOSITO_NUMERO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS.DEPOSITO_NUMERO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_CHEQUES_PROPIOSRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow)

        Private columnBANCO As Global.System.Data.DataColumn
        Private columnNUMERO_CHEQUE As Global.System.Data.DataColumn
        Private columnTIPO_CLAUSULA As Global.System.Data.DataColumn
        Private columnFECHA_EMISION As Global.System.Data.DataColumn
        Private columnFECHA_COBRO As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnTIPO_ENTREGA As Global.System.Data.DataColumn
        Private columnDEPOSITO_CODIGO_BANCO As Global.System.Data.DataColumn
        Private columnDEPOSITO_CODIGO_SUCURSAL As Global.System.Data.DataColumn
        Private columnDEPOSITO_NOMBRE_BANCO As Global.System.Data.DataColumn
        Private columnDEPOSITO_NUMERO_CUENTA As Global.System.Data.DataColumn
        Private columnREGISTRO_INTERNO As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBANCO
            End Get
        End Property

        Public ReadOnly Property NUMERO_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CHEQUE
            End Get
        End Property

        Public ReadOnly Property TIPO_CLAUSULAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CLAUSULA
            End Get
        End Property

        Public ReadOnly Property FECHA_EMISIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_EMISION
            End Get
        End Property

        Public ReadOnly Property FECHA_COBROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_COBRO
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property TIPO_ENTREGAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_ENTREGA
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_CODIGO_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_CODIGO_BANCO
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_CODIGO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_CODIGO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_NOMBRE_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_NOMBRE_BANCO
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_NUMERO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_NUMERO_CUENTA
            End Get
        End Property

        Public ReadOnly Property REGISTRO_INTERNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_INTERNO
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChanging As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChanged As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowDeleting As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowDeleted As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow(ByVal row As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnBANCO = MyBase.Columns("BANCO")
            Me.columnNUMERO_CHEQUE = MyBase.Columns("NUMERO_CHEQUE")
            Me.columnTIPO_CLAUSULA = MyBase.Columns("TIPO_CLAUSULA")
            Me.columnFECHA_EMISION = MyBase.Columns("FECHA_EMISION")
            Me.columnFECHA_COBRO = MyBase.Columns("FECHA_COBRO")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnTIPO_ENTREGA = MyBase.Columns("TIPO_ENTREGA")
            Me.columnDEPOSITO_CODIGO_BANCO = MyBase.Columns("DEPOSITO_CODIGO_BANCO")
            Me.columnDEPOSITO_CODIGO_SUCURSAL = MyBase.Columns("DEPOSITO_CODIGO_SUCURSAL")
            Me.columnDEPOSITO_NOMBRE_BANCO = MyBase.Columns("DEPOSITO_NOMBRE_BANCO")
            Me.columnDEPOSITO_NUMERO_CUENTA = MyBase.Columns("DEPOSITO_NUMERO_CUENTA")
            Me.columnREGISTRO_INTERNO = MyBase.Columns("REGISTRO_INTERNO")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnBANCO = New Global.System.Data.DataColumn("BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBANCO)
            Me.columnNUMERO_CHEQUE = New Global.System.Data.DataColumn("NUMERO_CHEQUE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CHEQUE)
            Me.columnTIPO_CLAUSULA = New Global.System.Data.DataColumn("TIPO_CLAUSULA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CLAUSULA)
            Me.columnFECHA_EMISION = New Global.System.Data.DataColumn("FECHA_EMISION", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_EMISION)
            Me.columnFECHA_COBRO = New Global.System.Data.DataColumn("FECHA_COBRO", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_COBRO)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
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
            Me.columnREGISTRO_INTERNO = New Global.System.Data.DataColumn("REGISTRO_INTERNO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_INTERNO)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow() As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChanged(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChanging(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowDeleted(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowDeleting(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS = CType(Me.Table, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSDataTable)
        End Sub

        Public Property BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.BANCOColumn) = value
            End Set
        End Property

        Public Property NUMERO_CHEQUE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.NUMERO_CHEQUEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CHEQUE' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.NUMERO_CHEQUEColumn) = value
            End Set
        End Property

        Public Property TIPO_CLAUSULA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.TIPO_CLAUSULAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CLAUSULA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.TIPO_CLAUSULAColumn) = value
            End Set
        End Property

        Public Property FECHA_EMISION() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.FECHA_EMISIONColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_EMISION' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.FECHA_EMISIONColumn) = value
            End Set
        End Property

        Public Property FECHA_COBRO() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.FECHA_COBROColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_COBRO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.FECHA_COBROColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property TIPO_ENTREGA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.TIPO_ENTREGAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ENTREGA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.TIPO_ENTREGAColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_CODIGO_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_CODIGO_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_CODIGO_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_CODIGO_BANCOColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_CODIGO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_CODIGO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_CODIGO_SUCURSAL' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_CODIGO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_NOMBRE_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_NOMBRE_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_NOMBRE_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_NOMBRE_BANCOColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_NUMERO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_NUMERO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_NUMERO_CUENTA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_NUMERO_CUENTAColumn) = value
            End Set
        End Property

        Public Property REGISTRO_INTERNO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.REGISTRO_INTERNOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_INTERNO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.REGISTRO_INTERNOColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsBANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.BANCOColumn)
        End Function

        Public Sub SetBANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.NUMERO_CHEQUEColumn)
        End Function

        Public Sub SetNUMERO_CHEQUENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.NUMERO_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_CLAUSULANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.TIPO_CLAUSULAColumn)
        End Function

        Public Sub SetTIPO_CLAUSULANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.TIPO_CLAUSULAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_EMISIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.FECHA_EMISIONColumn)
        End Function

        Public Sub SetFECHA_EMISIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.FECHA_EMISIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_COBRONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.FECHA_COBROColumn)
        End Function

        Public Sub SetFECHA_COBRONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.FECHA_COBROColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_ENTREGANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.TIPO_ENTREGAColumn)
        End Function

        Public Sub SetTIPO_ENTREGANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.TIPO_ENTREGAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_CODIGO_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_CODIGO_BANCOColumn)
        End Function

        Public Sub SetDEPOSITO_CODIGO_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_CODIGO_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_CODIGO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_CODIGO_SUCURSALColumn)
        End Function

        Public Sub SetDEPOSITO_CODIGO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_CODIGO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_NOMBRE_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_NOMBRE_BANCOColumn)
        End Function

        Public Sub SetDEPOSITO_NOMBRE_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_NOMBRE_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_NUMERO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_NUMERO_CUENTAColumn)
        End Function

        Public Sub SetDEPOSITO_NUMERO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.DEPOSITO_NUMERO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_INTERNONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.REGISTRO_INTERNOColumn)
        End Function

        Public Sub SetREGISTRO_INTERNONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.REGISTRO_INTERNOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOS.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_ANULADOSRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow)

        Private columnBANCO As Global.System.Data.DataColumn
        Private columnNUMERO_CHEQUE As Global.System.Data.DataColumn
        Private columnTIPO_CLAUSULA As Global.System.Data.DataColumn
        Private columnFECHA_EMISION As Global.System.Data.DataColumn
        Private columnFECHA_COBRO As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnTIPO_ENTREGA As Global.System.Data.DataColumn
        Private columnDEPOSITO_CODIGO_BANCO As Global.System.Data.DataColumn
        Private columnDEPOSITO_CODIGO_SUCURSAL As Global.System.Data.DataColumn
        Private columnDEPOSITO_NOMBRE_BANCO As Global.System.Data.DataColumn
        Private columnDEPOSITO_NUMERO_CUENTA As Global.System.Data.DataColumn
        Private columnREGISTRO_INTERNO As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBANCO
            End Get
        End Property

        Public ReadOnly Property NUMERO_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CHEQUE
            End Get
        End Property

        Public ReadOnly Property TIPO_CLAUSULAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CLAUSULA
            End Get
        End Property

        Public ReadOnly Property FECHA_EMISIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_EMISION
            End Get
        End Property

        Public ReadOnly Property FECHA_COBROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_COBRO
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property TIPO_ENTREGAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_ENTREGA
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_CODIGO_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_CODIGO_BANCO
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_CODIGO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_CODIGO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_NOMBRE_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_NOMBRE_BANCO
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_NUMERO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_NUMERO_CUENTA
            End Get
        End Property

        Public ReadOnly Property REGISTRO_INTERNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_INTERNO
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChanging As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChanged As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowDeleting As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowDeleted As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow(ByVal row As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnBANCO = MyBase.Columns("BANCO")
            Me.columnNUMERO_CHEQUE = MyBase.Columns("NUMERO_CHEQUE")
            Me.columnTIPO_CLAUSULA = MyBase.Columns("TIPO_CLAUSULA")
            Me.columnFECHA_EMISION = MyBase.Columns("FECHA_EMISION")
            Me.columnFECHA_COBRO = MyBase.Columns("FECHA_COBRO")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnTIPO_ENTREGA = MyBase.Columns("TIPO_ENTREGA")
            Me.columnDEPOSITO_CODIGO_BANCO = MyBase.Columns("DEPOSITO_CODIGO_BANCO")
            Me.columnDEPOSITO_CODIGO_SUCURSAL = MyBase.Columns("DEPOSITO_CODIGO_SUCURSAL")
            Me.columnDEPOSITO_NOMBRE_BANCO = MyBase.Columns("DEPOSITO_NOMBRE_BANCO")
            Me.columnDEPOSITO_NUMERO_CUENTA = MyBase.Columns("DEPOSITO_NUMERO_CUENTA")
            Me.columnREGISTRO_INTERNO = MyBase.Columns("REGISTRO_INTERNO")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnBANCO = New Global.System.Data.DataColumn("BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBANCO)
            Me.columnNUMERO_CHEQUE = New Global.System.Data.DataColumn("NUMERO_CHEQUE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CHEQUE)
            Me.columnTIPO_CLAUSULA = New Global.System.Data.DataColumn("TIPO_CLAUSULA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CLAUSULA)
            Me.columnFECHA_EMISION = New Global.System.Data.DataColumn("FECHA_EMISION", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_EMISION)
            Me.columnFECHA_COBRO = New Global.System.Data.DataColumn("FECHA_COBRO", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_COBRO)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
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
            Me.columnREGISTRO_INTERNO = New Global.System.Data.DataColumn("REGISTRO_INTERNO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_INTERNO)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow() As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChanged(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChanging(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowDeleted(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowDeleting(Me, New ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS = CType(Me.Table, ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSDataTable)
        End Sub

        Public Property BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.BANCOColumn) = value
            End Set
        End Property

        Public Property NUMERO_CHEQUE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.NUMERO_CHEQUEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CHEQUE' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.NUMERO_CHEQUEColumn) = value
            End Set
        End Property

        Public Property TIPO_CLAUSULA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.TIPO_CLAUSULAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CLAUSULA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.TIPO_CLAUSULAColumn) = value
            End Set
        End Property

        Public Property FECHA_EMISION() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.FECHA_EMISIONColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_EMISION' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.FECHA_EMISIONColumn) = value
            End Set
        End Property

        Public Property FECHA_COBRO() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.FECHA_COBROColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_COBRO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.FECHA_COBROColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property TIPO_ENTREGA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.TIPO_ENTREGAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ENTREGA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.TIPO_ENTREGAColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_CODIGO_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_CODIGO_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_CODIGO_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_CODIGO_BANCOColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_CODIGO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_CODIGO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_CODIGO_SUCURSAL' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_CODIGO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_NOMBRE_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_NOMBRE_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_NOMBRE_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_NOMBRE_BANCOColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_NUMERO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_NUMERO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_NUMERO_CUENTA' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_NUMERO_CUENTAColumn) = value
            End Set
        End Property

        Public Property REGISTRO_INTERNO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.REGISTRO_INTERNOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_INTERNO' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.REGISTRO_INTERNOColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsBANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.BANCOColumn)
        End Function

        Public Sub SetBANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.NUMERO_CHEQUEColumn)
        End Function

        Public Sub SetNUMERO_CHEQUENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.NUMERO_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_CLAUSULANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.TIPO_CLAUSULAColumn)
        End Function

        Public Sub SetTIPO_CLAUSULANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.TIPO_CLAUSULAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_EMISIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.FECHA_EMISIONColumn)
        End Function

        Public Sub SetFECHA_EMISIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.FECHA_EMISIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_COBRONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.FECHA_COBROColumn)
        End Function

        Public Sub SetFECHA_COBRONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.FECHA_COBROColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_ENTREGANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.TIPO_ENTREGAColumn)
        End Function

        Public Sub SetTIPO_ENTREGANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.TIPO_ENTREGAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_CODIGO_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_CODIGO_BANCOColumn)
        End Function

        Public Sub SetDEPOSITO_CODIGO_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_CODIGO_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_CODIGO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_CODIGO_SUCURSALColumn)
        End Function

        Public Sub SetDEPOSITO_CODIGO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_CODIGO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_NOMBRE_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_NOMBRE_BANCOColumn)
        End Function

        Public Sub SetDEPOSITO_NOMBRE_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_NOMBRE_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_NUMERO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_NUMERO_CUENTAColumn)
        End Function

        Public Sub SetDEPOSITO_NUMERO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.DEPOSITO_NUMERO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_INTERNONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.REGISTRO_INTERNOColumn)
        End Function

        Public Sub SetREGISTRO_INTERNONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.REGISTRO_INTERNOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOS.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_CHEQUES_PROPIOS_COBRADOSRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_TERCEROSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow)

        Private columnNOMBRE As Global.System.Data.DataColumn
        Private columnBANCO As Global.System.Data.DataColumn
        Private columnCODIGO_BANCO As Global.System.Data.DataColumn
        Private columnCODIGO_SUCURSAL As Global.System.Data.DataColumn
        Private columnNUMERO_CUENTA As Global.System.Data.DataColumn
        Private columnNUMERO_CHEQUE As Global.System.Data.DataColumn
        Private columnTIPO_CLAUSULA As Global.System.Data.DataColumn
        Private columnFECHA_EMISION As Global.System.Data.DataColumn
        Private columnFECHA_COBRO As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnHABILITADO_PARA_PAGO As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn
        Private columnREGISTRO_INTERNO As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_CHEQUES_TERCEROS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property NOMBREColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNOMBRE
            End Get
        End Property

        Public ReadOnly Property BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBANCO
            End Get
        End Property

        Public ReadOnly Property CODIGO_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_BANCO
            End Get
        End Property

        Public ReadOnly Property CODIGO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property NUMERO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CUENTA
            End Get
        End Property

        Public ReadOnly Property NUMERO_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CHEQUE
            End Get
        End Property

        Public ReadOnly Property TIPO_CLAUSULAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CLAUSULA
            End Get
        End Property

        Public ReadOnly Property FECHA_EMISIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_EMISION
            End Get
        End Property

        Public ReadOnly Property FECHA_COBROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_COBRO
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property HABILITADO_PARA_PAGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHABILITADO_PARA_PAGO
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property REGISTRO_INTERNOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_INTERNO
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChanging As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChanged As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowDeleting As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowDeleted As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_CHEQUES_TERCEROSRow(ByVal row As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnNOMBRE = MyBase.Columns("NOMBRE")
            Me.columnBANCO = MyBase.Columns("BANCO")
            Me.columnCODIGO_BANCO = MyBase.Columns("CODIGO_BANCO")
            Me.columnCODIGO_SUCURSAL = MyBase.Columns("CODIGO_SUCURSAL")
            Me.columnNUMERO_CUENTA = MyBase.Columns("NUMERO_CUENTA")
            Me.columnNUMERO_CHEQUE = MyBase.Columns("NUMERO_CHEQUE")
            Me.columnTIPO_CLAUSULA = MyBase.Columns("TIPO_CLAUSULA")
            Me.columnFECHA_EMISION = MyBase.Columns("FECHA_EMISION")
            Me.columnFECHA_COBRO = MyBase.Columns("FECHA_COBRO")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnHABILITADO_PARA_PAGO = MyBase.Columns("HABILITADO_PARA_PAGO")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
            Me.columnREGISTRO_INTERNO = MyBase.Columns("REGISTRO_INTERNO")
        End Sub

        Private Sub InitClass()
            Me.columnNOMBRE = New Global.System.Data.DataColumn("NOMBRE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNOMBRE)
            Me.columnBANCO = New Global.System.Data.DataColumn("BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBANCO)
            Me.columnCODIGO_BANCO = New Global.System.Data.DataColumn("CODIGO_BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_BANCO)
            Me.columnCODIGO_SUCURSAL = New Global.System.Data.DataColumn("CODIGO_SUCURSAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_SUCURSAL)
            Me.columnNUMERO_CUENTA = New Global.System.Data.DataColumn("NUMERO_CUENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CUENTA)
            Me.columnNUMERO_CHEQUE = New Global.System.Data.DataColumn("NUMERO_CHEQUE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CHEQUE)
            Me.columnTIPO_CLAUSULA = New Global.System.Data.DataColumn("TIPO_CLAUSULA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CLAUSULA)
            Me.columnFECHA_EMISION = New Global.System.Data.DataColumn("FECHA_EMISION", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_EMISION)
            Me.columnFECHA_COBRO = New Global.System.Data.DataColumn("FECHA_COBRO", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_COBRO)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnHABILITADO_PARA_PAGO = New Global.System.Data.DataColumn("HABILITADO_PARA_PAGO", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHABILITADO_PARA_PAGO)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
            Me.columnREGISTRO_INTERNO = New Global.System.Data.DataColumn("REGISTRO_INTERNO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_INTERNO)
        End Sub

        Public Function NewASIENTOS_TESORERIA_CHEQUES_TERCEROSRow() As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChanged(Me, New ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChanging(Me, New ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowDeleted(Me, New ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowDeleting(Me, New ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_CHEQUES_TERCEROS As ASIENTOS_TESORERIA_CHEQUES_TERCEROSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS = CType(Me.Table, ASIENTOS_TESORERIA_CHEQUES_TERCEROSDataTable)
        End Sub

        Public Property NOMBRE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NOMBREColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOMBRE' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NOMBREColumn) = value
            End Set
        End Property

        Public Property BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.BANCOColumn) = value
            End Set
        End Property

        Public Property CODIGO_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_BANCOColumn) = value
            End Set
        End Property

        Public Property CODIGO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_SUCURSAL' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property NUMERO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CUENTA' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CUENTAColumn) = value
            End Set
        End Property

        Public Property NUMERO_CHEQUE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CHEQUEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CHEQUE' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CHEQUEColumn) = value
            End Set
        End Property

        Public Property TIPO_CLAUSULA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.TIPO_CLAUSULAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CLAUSULA' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.TIPO_CLAUSULAColumn) = value
            End Set
        End Property

        Public Property FECHA_EMISION() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_EMISIONColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_EMISION' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_EMISIONColumn) = value
            End Set
        End Property

        Public Property FECHA_COBRO() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_COBROColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_COBRO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_COBROColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property HABILITADO_PARA_PAGO() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.HABILITADO_PARA_PAGOColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HABILITADO_PARA_PAGO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.HABILITADO_PARA_PAGOColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Property REGISTRO_INTERNO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_INTERNO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNOColumn) = value
            End Set
        End Property

        Public Function IsNOMBRENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NOMBREColumn)
        End Function

        Public Sub SetNOMBRENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NOMBREColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.BANCOColumn)
        End Function

        Public Sub SetBANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_BANCOColumn)
        End Function

        Public Sub SetCODIGO_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_SUCURSALColumn)
        End Function

        Public Sub SetCODIGO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.CODIGO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CUENTAColumn)
        End Function

        Public Sub SetNUMERO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CHEQUEColumn)
        End Function

        Public Sub SetNUMERO_CHEQUENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.NUMERO_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_CLAUSULANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.TIPO_CLAUSULAColumn)
        End Function

        Public Sub SetTIPO_CLAUSULANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.TIPO_CLAUSULAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_EMISIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_EMISIONColumn)
        End Function

        Public Sub SetFECHA_EMISIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_EMISIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_COBRONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_COBROColumn)
        End Function

        Public Sub SetFECHA_COBRONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.FECHA_COBROColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsHABILITADO_PARA_PAGONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.HABILITADO_PARA_PAGOColumn)
        End Function

        Public Sub SetHABILITADO_PARA_PAGONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.HABILITADO_PARA_PAGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_INTERNONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNOColumn)
        End Function

        Public Sub SetREGISTRO_INTERNONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS.REGISTRO_INTERNOColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_CHEQUES_TERCEROSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_CHEQUES_TERCEROSRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow)

        Private columnNOMBRE As Global.System.Data.DataColumn
        Private columnBANCO As Global.System.Data.DataColumn
        Private columnCODIGO_BANCO As Global.System.Data.DataColumn
        Private columnCODIGO_SUCURSAL As Global.System.Data.DataColumn
        Private columnNUMERO_CUENTA As Global.System.Data.DataColumn
        Private columnNUMERO_CHEQUE As Global.System.Data.DataColumn
        Private columnTIPO_CLAUSULA As Global.System.Data.DataColumn
        Private columnFECHA_EMISION As Global.System.Data.DataColumn
        Private columnFECHA_COBRO As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnHABILITADO_PARA_PAGO As Global.System.Data.DataColumn
        Private columnTIPO_ENTREGA As Global.System.Data.DataColumn
        Private columnDEPOSITO_CODIGO_BANCO As Global.System.Data.DataColumn
        Private columnDEPOSITO_CODIGO_SUCURSAL As Global.System.Data.DataColumn
        Private columnDEPOSITO_NOMBRE_BANCO As Global.System.Data.DataColumn
        Private columnDEPOSITO_NUMERO_CUENTA As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn
        Private columnNUMERO_LOCAL_CHEQUE As Global.System.Data.DataColumn
        Private columnREGISTRO_INTERNO_CHEQUE As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property NOMBREColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNOMBRE
            End Get
        End Property

        Public ReadOnly Property BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBANCO
            End Get
        End Property

        Public ReadOnly Property CODIGO_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_BANCO
            End Get
        End Property

        Public ReadOnly Property CODIGO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property NUMERO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CUENTA
            End Get
        End Property

        Public ReadOnly Property NUMERO_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CHEQUE
            End Get
        End Property

        Public ReadOnly Property TIPO_CLAUSULAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CLAUSULA
            End Get
        End Property

        Public ReadOnly Property FECHA_EMISIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_EMISION
            End Get
        End Property

        Public ReadOnly Property FECHA_COBROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA_COBRO
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property HABILITADO_PARA_PAGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnHABILITADO_PARA_PAGO
            End Get
        End Property

        Public ReadOnly Property TIPO_ENTREGAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_ENTREGA
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_CODIGO_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_CODIGO_BANCO
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_CODIGO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_CODIGO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_NOMBRE_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_NOMBRE_BANCO
            End Get
        End Property

        Public ReadOnly Property DEPOSITO_NUMERO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDEPOSITO_NUMERO_CUENTA
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property NUMERO_LOCAL_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_LOCAL_CHEQUE
            End Get
        End Property

        Public ReadOnly Property REGISTRO_INTERNO_CHEQUEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_INTERNO_CHEQUE
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChanging As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChanged As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowDeleting As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowDeleted As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow(ByVal row As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnNOMBRE = MyBase.Columns("NOMBRE")
            Me.columnBANCO = MyBase.Columns("BANCO")
            Me.columnCODIGO_BANCO = MyBase.Columns("CODIGO_BANCO")
            Me.columnCODIGO_SUCURSAL = MyBase.Columns("CODIGO_SUCURSAL")
            Me.columnNUMERO_CUENTA = MyBase.Columns("NUMERO_CUENTA")
            Me.columnNUMERO_CHEQUE = MyBase.Columns("NUMERO_CHEQUE")
            Me.columnTIPO_CLAUSULA = MyBase.Columns("TIPO_CLAUSULA")
            Me.columnFECHA_EMISION = MyBase.Columns("FECHA_EMISION")
            Me.columnFECHA_COBRO = MyBase.Columns("FECHA_COBRO")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnHABILITADO_PARA_PAGO = MyBase.Columns("HABILITADO_PARA_PAGO")
            Me.columnTIPO_ENTREGA = MyBase.Columns("TIPO_ENTREGA")
            Me.columnDEPOSITO_CODIGO_BANCO = MyBase.Columns("DEPOSITO_CODIGO_BANCO")
            Me.columnDEPOSITO_CODIGO_SUCURSAL = MyBase.Columns("DEPOSITO_CODIGO_SUCURSAL")
            Me.columnDEPOSITO_NOMBRE_BANCO = MyBase.Columns("DEPOSITO_NOMBRE_BANCO")
            Me.columnDEPOSITO_NUMERO_CUENTA = MyBase.Columns("DEPOSITO_NUMERO_CUENTA")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
            Me.columnNUMERO_LOCAL_CHEQUE = MyBase.Columns("NUMERO_LOCAL_CHEQUE")
            Me.columnREGISTRO_INTERNO_CHEQUE = MyBase.Columns("REGISTRO_INTERNO_CHEQUE")
        End Sub

        Private Sub InitClass()
            Me.columnNOMBRE = New Global.System.Data.DataColumn("NOMBRE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNOMBRE)
            Me.columnBANCO = New Global.System.Data.DataColumn("BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBANCO)
            Me.columnCODIGO_BANCO = New Global.System.Data.DataColumn("CODIGO_BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_BANCO)
            Me.columnCODIGO_SUCURSAL = New Global.System.Data.DataColumn("CODIGO_SUCURSAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_SUCURSAL)
            Me.columnNUMERO_CUENTA = New Global.System.Data.DataColumn("NUMERO_CUENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CUENTA)
            Me.columnNUMERO_CHEQUE = New Global.System.Data.DataColumn("NUMERO_CHEQUE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CHEQUE)
            Me.columnTIPO_CLAUSULA = New Global.System.Data.DataColumn("TIPO_CLAUSULA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CLAUSULA)
            Me.columnFECHA_EMISION = New Global.System.Data.DataColumn("FECHA_EMISION", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_EMISION)
            Me.columnFECHA_COBRO = New Global.System.Data.DataColumn("FECHA_COBRO", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA_COBRO)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnHABILITADO_PARA_PAGO = New Global.System.Data.DataColumn("HABILITADO_PARA_PAGO", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnHABILITADO_PARA_PAGO)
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
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
            Me.columnNUMERO_LOCAL_CHEQUE = New Global.System.Data.DataColumn("NUMERO_LOCAL_CHEQUE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_LOCAL_CHEQUE)
            Me.columnREGISTRO_INTERNO_CHEQUE = New Global.System.Data.DataColumn("REGISTRO_INTERNO_CHEQUE", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_INTERNO_CHEQUE)
        End Sub

        Public Function NewASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow() As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChanged(Me, New ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChanging(Me, New ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowDeleted(Me, New ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowDeleting(Me, New ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS = CType(Me.Table, ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSDataTable)
        End Sub

        Public Property NOMBRE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NOMBREColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOMBRE' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NOMBREColumn) = value
            End Set
        End Property

        Public Property BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.BANCOColumn) = value
            End Set
        End Property

        Public Property CODIGO_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.CODIGO_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.CODIGO_BANCOColumn) = value
            End Set
        End Property

        Public Property CODIGO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.CODIGO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_SUCURSAL' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.CODIGO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property NUMERO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CUENTA' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_CUENTAColumn) = value
            End Set
        End Property

        Public Property NUMERO_CHEQUE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_CHEQUEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CHEQUE' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_CHEQUEColumn) = value
            End Set
        End Property

        Public Property TIPO_CLAUSULA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.TIPO_CLAUSULAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CLAUSULA' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.TIPO_CLAUSULAColumn) = value
            End Set
        End Property

        Public Property FECHA_EMISION() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.FECHA_EMISIONColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_EMISION' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.FECHA_EMISIONColumn) = value
            End Set
        End Property

        Public Property FECHA_COBRO() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.FECHA_COBROColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA_COBRO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.FECHA_COBROColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property HABILITADO_PARA_PAGO() As Boolean
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.HABILITADO_PARA_PAGOColumn), Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'HABILITADO_PARA_PAGO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Boolean)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.HABILITADO_PARA_PAGOColumn) = value
            End Set
        End Property

        Public Property TIPO_ENTREGA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.TIPO_ENTREGAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_ENTREGA' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.TIPO_ENTREGAColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_CODIGO_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_CODIGO_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_CODIGO_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_CODIGO_BANCOColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_CODIGO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_CODIGO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_CODIGO_SUCURSAL' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_CODIGO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_NOMBRE_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_NOMBRE_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_NOMBRE_BANCO' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_NOMBRE_BANCOColumn) = value
            End Set
        End Property

        Public Property DEPOSITO_NUMERO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_NUMERO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DEPOSITO_NUMERO_CUENTA' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_NUMERO_CUENTAColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Property NUMERO_LOCAL_CHEQUE() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL_CHEQUEColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_LOCAL_CHEQUE' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL_CHEQUEColumn) = value
            End Set
        End Property

        Public Property REGISTRO_INTERNO_CHEQUE() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_INTERNO_CHEQUEColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_INTERNO_CHEQUE' in table 'ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_INTERNO_CHEQUEColumn) = value
            End Set
        End Property

        Public Function IsNOMBRENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NOMBREColumn)
        End Function

        Public Sub SetNOMBRENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NOMBREColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.BANCOColumn)
        End Function

        Public Sub SetBANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.CODIGO_BANCOColumn)
        End Function

        Public Sub SetCODIGO_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.CODIGO_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.CODIGO_SUCURSALColumn)
        End Function

        Public Sub SetCODIGO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.CODIGO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_CUENTAColumn)
        End Function

        Public Sub SetNUMERO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_CHEQUEColumn)
        End Function

        Public Sub SetNUMERO_CHEQUENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_CLAUSULANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.TIPO_CLAUSULAColumn)
        End Function

        Public Sub SetTIPO_CLAUSULANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.TIPO_CLAUSULAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_EMISIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.FECHA_EMISIONColumn)
        End Function

        Public Sub SetFECHA_EMISIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.FECHA_EMISIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHA_COBRONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.FECHA_COBROColumn)
        End Function

        Public Sub SetFECHA_COBRONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.FECHA_COBROColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsHABILITADO_PARA_PAGONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.HABILITADO_PARA_PAGOColumn)
        End Function

        Public Sub SetHABILITADO_PARA_PAGONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.HABILITADO_PARA_PAGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_ENTREGANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.TIPO_ENTREGAColumn)
        End Function

        Public Sub SetTIPO_ENTREGANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.TIPO_ENTREGAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_CODIGO_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_CODIGO_BANCOColumn)
        End Function

        Public Sub SetDEPOSITO_CODIGO_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_CODIGO_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_CODIGO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_CODIGO_SUCURSALColumn)
        End Function

        Public Sub SetDEPOSITO_CODIGO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_CODIGO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_NOMBRE_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_NOMBRE_BANCOColumn)
        End Function

        Public Sub SetDEPOSITO_NOMBRE_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_NOMBRE_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDEPOSITO_NUMERO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_NUMERO_CUENTAColumn)
        End Function

        Public Sub SetDEPOSITO_NUMERO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.DEPOSITO_NUMERO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_LOCAL_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL_CHEQUEColumn)
        End Function

        Public Sub SetNUMERO_LOCAL_CHEQUENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsREGISTRO_INTERNO_CHEQUENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_INTERNO_CHEQUEColumn)
        End Function

        Public Sub SetREGISTRO_INTERNO_CHEQUENull()
            Me(Me.tableASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_INTERNO_CHEQUEColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow)

        Private columnCODIGO_BANCO As Global.System.Data.DataColumn
        Private columnCODIGO_SUCURSAL As Global.System.Data.DataColumn
        Private columnNOMBRE_BANCO As Global.System.Data.DataColumn
        Private columnNUMERO_CUENTA As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property CODIGO_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_BANCO
            End Get
        End Property

        Public ReadOnly Property CODIGO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property NOMBRE_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNOMBRE_BANCO
            End Get
        End Property

        Public ReadOnly Property NUMERO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CUENTA
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChanging As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChanged As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowDeleting As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowDeleted As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow(ByVal row As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnCODIGO_BANCO = MyBase.Columns("CODIGO_BANCO")
            Me.columnCODIGO_SUCURSAL = MyBase.Columns("CODIGO_SUCURSAL")
            Me.columnNOMBRE_BANCO = MyBase.Columns("NOMBRE_BANCO")
            Me.columnNUMERO_CUENTA = MyBase.Columns("NUMERO_CUENTA")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnCODIGO_BANCO = New Global.System.Data.DataColumn("CODIGO_BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_BANCO)
            Me.columnCODIGO_SUCURSAL = New Global.System.Data.DataColumn("CODIGO_SUCURSAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_SUCURSAL)
            Me.columnNOMBRE_BANCO = New Global.System.Data.DataColumn("NOMBRE_BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNOMBRE_BANCO)
            Me.columnNUMERO_CUENTA = New Global.System.Data.DataColumn("NUMERO_CUENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CUENTA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow() As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChanged(Me, New ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChanging(Me, New ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowDeleted(Me, New ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowDeleting(Me, New ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS = CType(Me.Table, ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSDataTable)
        End Sub

        Public Property CODIGO_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_BANCO' in table 'ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_BANCOColumn) = value
            End Set
        End Property

        Public Property CODIGO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_SUCURSAL' in table 'ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property NOMBRE_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NOMBRE_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOMBRE_BANCO' in table 'ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NOMBRE_BANCOColumn) = value
            End Set
        End Property

        Public Property NUMERO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NUMERO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CUENTA' in table 'ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NUMERO_CUENTAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsCODIGO_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_BANCOColumn)
        End Function

        Public Sub SetCODIGO_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_SUCURSALColumn)
        End Function

        Public Sub SetCODIGO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNOMBRE_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NOMBRE_BANCOColumn)
        End Function

        Public Sub SetNOMBRE_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NOMBRE_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NUMERO_CUENTAColumn)
        End Function

        Public Sub SetNUMERO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NUMERO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_IMPUTACIONESDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_IMPUTACIONESRow)

        Private columnRENGLON As Global.System.Data.DataColumn
        Private columnTIPO_MEDIO_PAGO As Global.System.Data.DataColumn
        Private columnCODIGO_CUENTA As Global.System.Data.DataColumn
        Private columnDESCRIPCION_CUENTA As Global.System.Data.DataColumn
        Private columnCODIGO_MEDIO_PAGO As Global.System.Data.DataColumn
        Private columnDESCRIPCION_MEDIO_PAGO As Global.System.Data.DataColumn
        Private columnESTADO_CONCILIACION As Global.System.Data.DataColumn
        Private columnDETALLE As Global.System.Data.DataColumn
        Private columnIMPORTE_DEBE As Global.System.Data.DataColumn
        Private columnIMPORTE_HABER As Global.System.Data.DataColumn
        Private columnTIPO_MONEDA As Global.System.Data.DataColumn
        Private columnTIPO_CAMBIO As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_IMPUTACIONES"
            Me.InitClass()
        End Sub

        Public ReadOnly Property RENGLONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON
            End Get
        End Property

        Public ReadOnly Property TIPO_MEDIO_PAGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_MEDIO_PAGO
            End Get
        End Property

        Public ReadOnly Property CODIGO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_CUENTA
            End Get
        End Property

        Public ReadOnly Property DESCRIPCION_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION_CUENTA
            End Get
        End Property

        Public ReadOnly Property CODIGO_MEDIO_PAGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_MEDIO_PAGO
            End Get
        End Property

        Public ReadOnly Property DESCRIPCION_MEDIO_PAGOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION_MEDIO_PAGO
            End Get
        End Property

        Public ReadOnly Property ESTADO_CONCILIACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnESTADO_CONCILIACION
            End Get
        End Property

        Public ReadOnly Property DETALLEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDETALLE
            End Get
        End Property

        Public ReadOnly Property IMPORTE_DEBEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_DEBE
            End Get
        End Property

        Public ReadOnly Property IMPORTE_HABERColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_HABER
            End Get
        End Property

        Public ReadOnly Property TIPO_MONEDAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_MONEDA
            End Get
        End Property

        Public ReadOnly Property TIPO_CAMBIOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO_CAMBIO
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_IMPUTACIONESRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_IMPUTACIONESRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_IMPUTACIONESRowChanging As ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_IMPUTACIONESRowChanged As ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_IMPUTACIONESRowDeleting As ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_IMPUTACIONESRowDeleted As ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_IMPUTACIONESRow(ByVal row As ASIENTOS_TESORERIA_IMPUTACIONESRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnRENGLON = MyBase.Columns("RENGLON")
            Me.columnTIPO_MEDIO_PAGO = MyBase.Columns("TIPO_MEDIO_PAGO")
            Me.columnCODIGO_CUENTA = MyBase.Columns("CODIGO_CUENTA")
            Me.columnDESCRIPCION_CUENTA = MyBase.Columns("DESCRIPCION_CUENTA")
            Me.columnCODIGO_MEDIO_PAGO = MyBase.Columns("CODIGO_MEDIO_PAGO")
            Me.columnDESCRIPCION_MEDIO_PAGO = MyBase.Columns("DESCRIPCION_MEDIO_PAGO")
            Me.columnESTADO_CONCILIACION = MyBase.Columns("ESTADO_CONCILIACION")
            Me.columnDETALLE = MyBase.Columns("DETALLE")
            Me.columnIMPORTE_DEBE = MyBase.Columns("IMPORTE_DEBE")
            Me.columnIMPORTE_HABER = MyBase.Columns("IMPORTE_HABER")
            Me.columnTIPO_MONEDA = MyBase.Columns("TIPO_MONEDA")
            Me.columnTIPO_CAMBIO = MyBase.Columns("TIPO_CAMBIO")
        End Sub

        Private Sub InitClass()
            Me.columnRENGLON = New Global.System.Data.DataColumn("RENGLON", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON)
            Me.columnTIPO_MEDIO_PAGO = New Global.System.Data.DataColumn("TIPO_MEDIO_PAGO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_MEDIO_PAGO)
            Me.columnCODIGO_CUENTA = New Global.System.Data.DataColumn("CODIGO_CUENTA", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_CUENTA)
            Me.columnDESCRIPCION_CUENTA = New Global.System.Data.DataColumn("DESCRIPCION_CUENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION_CUENTA)
            Me.columnCODIGO_MEDIO_PAGO = New Global.System.Data.DataColumn("CODIGO_MEDIO_PAGO", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_MEDIO_PAGO)
            Me.columnDESCRIPCION_MEDIO_PAGO = New Global.System.Data.DataColumn("DESCRIPCION_MEDIO_PAGO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION_MEDIO_PAGO)
            Me.columnESTADO_CONCILIACION = New Global.System.Data.DataColumn("ESTADO_CONCILIACION", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnESTADO_CONCILIACION)
            Me.columnDETALLE = New Global.System.Data.DataColumn("DETALLE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDETALLE)
            Me.columnIMPORTE_DEBE = New Global.System.Data.DataColumn("IMPORTE_DEBE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_DEBE)
            Me.columnIMPORTE_HABER = New Global.System.Data.DataColumn("IMPORTE_HABER", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_HABER)
            Me.columnTIPO_MONEDA = New Global.System.Data.DataColumn("TIPO_MONEDA", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_MONEDA)
            Me.columnTIPO_CAMBIO = New Global.System.Data.DataColumn("TIPO_CAMBIO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO_CAMBIO)
        End Sub

        Public Function NewASIENTOS_TESORERIA_IMPUTACIONESRow() As ASIENTOS_TESORERIA_IMPUTACIONESRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_IMPUTACIONESRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_IMPUTACIONESRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_IMPUTACIONESRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_IMPUTACIONESRowChanged(Me, New ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_IMPUTACIONESRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_IMPUTACIONESRowChanging(Me, New ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_IMPUTACIONESRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_IMPUTACIONESRowDeleted(Me, New ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_IMPUTACIONESRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_IMPUTACIONESRowDeleting(Me, New ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_IMPUTACIONESRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_IMPUTACIONESRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_IMPUTACIONES As ASIENTOS_TESORERIA_IMPUTACIONESDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_IMPUTACIONES = CType(Me.Table, ASIENTOS_TESORERIA_IMPUTACIONESDataTable)
        End Sub

        Public Property RENGLON() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.RENGLONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.RENGLONColumn) = value
            End Set
        End Property

        Public Property TIPO_MEDIO_PAGO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_MEDIO_PAGO' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGOColumn) = value
            End Set
        End Property

        Public Property CODIGO_CUENTA() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_CUENTAColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_CUENTA' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_CUENTAColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION_CUENTA' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_CUENTAColumn) = value
            End Set
        End Property

        Public Property CODIGO_MEDIO_PAGO() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_MEDIO_PAGOColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_MEDIO_PAGO' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_MEDIO_PAGOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION_MEDIO_PAGO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_MEDIO_PAGOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION_MEDIO_PAGO' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_MEDIO_PAGOColumn) = value
            End Set
        End Property

        Public Property ESTADO_CONCILIACION() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.ESTADO_CONCILIACIONColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ESTADO_CONCILIACION' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.ESTADO_CONCILIACIONColumn) = value
            End Set
        End Property

        Public Property DETALLE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DETALLEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DETALLE' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DETALLEColumn) = value
            End Set
        End Property

        Public Property IMPORTE_DEBE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_DEBEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_DEBE' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_DEBEColumn) = value
            End Set
        End Property

        Public Property IMPORTE_HABER() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_HABERColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_HABER' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_HABERColumn) = value
            End Set
        End Property

        Public Property TIPO_MONEDA() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MONEDAColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_MONEDA' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MONEDAColumn) = value
            End Set
        End Property

        Public Property TIPO_CAMBIO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_CAMBIOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO_CAMBIO' in table 'ASIENTOS_TESORERIA_IMPUTACIONES' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_CAMBIOColumn) = value
            End Set
        End Property

        Public Function IsRENGLONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.RENGLONColumn)
        End Function

        Public Sub SetRENGLONNull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.RENGLONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_MEDIO_PAGONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGOColumn)
        End Function

        Public Sub SetTIPO_MEDIO_PAGONull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MEDIO_PAGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_CUENTAColumn)
        End Function

        Public Sub SetCODIGO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCION_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_CUENTAColumn)
        End Function

        Public Sub SetDESCRIPCION_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_MEDIO_PAGONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_MEDIO_PAGOColumn)
        End Function

        Public Sub SetCODIGO_MEDIO_PAGONull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.CODIGO_MEDIO_PAGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCION_MEDIO_PAGONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_MEDIO_PAGOColumn)
        End Function

        Public Sub SetDESCRIPCION_MEDIO_PAGONull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DESCRIPCION_MEDIO_PAGOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsESTADO_CONCILIACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.ESTADO_CONCILIACIONColumn)
        End Function

        Public Sub SetESTADO_CONCILIACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.ESTADO_CONCILIACIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDETALLENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DETALLEColumn)
        End Function

        Public Sub SetDETALLENull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.DETALLEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_DEBENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_DEBEColumn)
        End Function

        Public Sub SetIMPORTE_DEBENull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_DEBEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_HABERNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_HABERColumn)
        End Function

        Public Sub SetIMPORTE_HABERNull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.IMPORTE_HABERColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_MONEDANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MONEDAColumn)
        End Function

        Public Sub SetTIPO_MONEDANull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_MONEDAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTIPO_CAMBIONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_CAMBIOColumn)
        End Function

        Public Sub SetTIPO_CAMBIONull()
            Me(Me.tableASIENTOS_TESORERIA_IMPUTACIONES.TIPO_CAMBIOColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_IMPUTACIONESRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_IMPUTACIONESRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_IMPUTACIONESRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_IMPUTACIONESRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow)

        Private columnCODIGO_JURISDICCION As Global.System.Data.DataColumn
        Private columnPORCENTAJE As Global.System.Data.DataColumn
        Private columnIMPORTE_NETO As Global.System.Data.DataColumn
        Private columnIMPORTE_RETENIDO As Global.System.Data.DataColumn
        Private columnNUMERO_CERTIFICADO As Global.System.Data.DataColumn
        Private columnDESCRIPCION As Global.System.Data.DataColumn
        Private columnCODIGO_REGIMEN As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB"
            Me.InitClass()
        End Sub

        Public ReadOnly Property CODIGO_JURISDICCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_JURISDICCION
            End Get
        End Property

        Public ReadOnly Property PORCENTAJEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPORCENTAJE
            End Get
        End Property

        Public ReadOnly Property IMPORTE_NETOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_NETO
            End Get
        End Property

        Public ReadOnly Property IMPORTE_RETENIDOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_RETENIDO
            End Get
        End Property

        Public ReadOnly Property NUMERO_CERTIFICADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CERTIFICADO
            End Get
        End Property

        Public ReadOnly Property DESCRIPCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDESCRIPCION
            End Get
        End Property

        Public ReadOnly Property CODIGO_REGIMENColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_REGIMEN
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChanging As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChanged As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowDeleting As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowDeleted As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow(ByVal row As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnCODIGO_JURISDICCION = MyBase.Columns("CODIGO_JURISDICCION")
            Me.columnPORCENTAJE = MyBase.Columns("PORCENTAJE")
            Me.columnIMPORTE_NETO = MyBase.Columns("IMPORTE_NETO")
            Me.columnIMPORTE_RETENIDO = MyBase.Columns("IMPORTE_RETENIDO")
            Me.columnNUMERO_CERTIFICADO = MyBase.Columns("NUMERO_CERTIFICADO")
            Me.columnDESCRIPCION = MyBase.Columns("DESCRIPCION")
            Me.columnCODIGO_REGIMEN = MyBase.Columns("CODIGO_REGIMEN")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnCODIGO_JURISDICCION = New Global.System.Data.DataColumn("CODIGO_JURISDICCION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_JURISDICCION)
            Me.columnPORCENTAJE = New Global.System.Data.DataColumn("PORCENTAJE", GetType(Single), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPORCENTAJE)
            Me.columnIMPORTE_NETO = New Global.System.Data.DataColumn("IMPORTE_NETO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_NETO)
            Me.columnIMPORTE_RETENIDO = New Global.System.Data.DataColumn("IMPORTE_RETENIDO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_RETENIDO)
            Me.columnNUMERO_CERTIFICADO = New Global.System.Data.DataColumn("NUMERO_CERTIFICADO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CERTIFICADO)
            Me.columnDESCRIPCION = New Global.System.Data.DataColumn("DESCRIPCION", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDESCRIPCION)
            Me.columnCODIGO_REGIMEN = New Global.System.Data.DataColumn("CODIGO_REGIMEN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_REGIMEN)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow() As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChanged(Me, New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChanging(Me, New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowDeleted(Me, New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowDeleting(Me, New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB = CType(Me.Table, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBDataTable)
        End Sub

        Public Property CODIGO_JURISDICCION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CODIGO_JURISDICCIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_JURISDICCION' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CODIGO_JURISDICCIONColumn) = value
            End Set
        End Property

        Public Property PORCENTAJE() As Single
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.PORCENTAJEColumn), Single)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'PORCENTAJE' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Single)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.PORCENTAJEColumn) = value
            End Set
        End Property

        Public Property IMPORTE_NETO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.IMPORTE_NETOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_NETO' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.IMPORTE_NETOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_RETENIDO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.IMPORTE_RETENIDOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_RETENIDO' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.IMPORTE_RETENIDOColumn) = value
            End Set
        End Property

        Public Property NUMERO_CERTIFICADO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.NUMERO_CERTIFICADOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CERTIFICADO' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.NUMERO_CERTIFICADOColumn) = value
            End Set
        End Property

        Public Property DESCRIPCION() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.DESCRIPCIONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'DESCRIPCION' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.DESCRIPCIONColumn) = value
            End Set
        End Property

        Public Property CODIGO_REGIMEN() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CODIGO_REGIMENColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_REGIMEN' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CODIGO_REGIMENColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsCODIGO_JURISDICCIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CODIGO_JURISDICCIONColumn)
        End Function

        Public Sub SetCODIGO_JURISDICCIONNull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CODIGO_JURISDICCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPORCENTAJENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.PORCENTAJEColumn)
        End Function

        Public Sub SetPORCENTAJENull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.PORCENTAJEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_NETONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.IMPORTE_NETOColumn)
        End Function

        Public Sub SetIMPORTE_NETONull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.IMPORTE_NETOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_RETENIDONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.IMPORTE_RETENIDOColumn)
        End Function

        Public Sub SetIMPORTE_RETENIDONull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.IMPORTE_RETENIDOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CERTIFICADONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.NUMERO_CERTIFICADOColumn)
        End Function

        Public Sub SetNUMERO_CERTIFICADONull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.NUMERO_CERTIFICADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsDESCRIPCIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.DESCRIPCIONColumn)
        End Function

        Public Sub SetDESCRIPCIONNull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.DESCRIPCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_REGIMENNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CODIGO_REGIMENColumn)
        End Function

        Public Sub SetCODIGO_REGIMENNull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.CODIGO_REGIMENColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBB.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_IIBBRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow)

        Private columnTIPO As Global.System.Data.DataColumn
        Private columnIMPORTE_RETENIDO As Global.System.Data.DataColumn
        Private columnNUMERO_CERTIFICADO As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property TIPOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTIPO
            End Get
        End Property

        Public ReadOnly Property IMPORTE_RETENIDOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_RETENIDO
            End Get
        End Property

        Public ReadOnly Property NUMERO_CERTIFICADOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CERTIFICADO
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChanging As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChanged As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowDeleting As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowDeleted As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow(ByVal row As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnTIPO = MyBase.Columns("TIPO")
            Me.columnIMPORTE_RETENIDO = MyBase.Columns("IMPORTE_RETENIDO")
            Me.columnNUMERO_CERTIFICADO = MyBase.Columns("NUMERO_CERTIFICADO")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnTIPO = New Global.System.Data.DataColumn("TIPO", GetType(Byte), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTIPO)
            Me.columnIMPORTE_RETENIDO = New Global.System.Data.DataColumn("IMPORTE_RETENIDO", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_RETENIDO)
            Me.columnNUMERO_CERTIFICADO = New Global.System.Data.DataColumn("NUMERO_CERTIFICADO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CERTIFICADO)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow() As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChanged(Me, New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChanging(Me, New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowDeleted(Me, New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowDeleting(Me, New ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS = CType(Me.Table, ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSDataTable)
        End Sub

        Public Property TIPO() As Byte
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.TIPOColumn), Byte)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TIPO' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Byte)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.TIPOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_RETENIDO() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.IMPORTE_RETENIDOColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_RETENIDO' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.IMPORTE_RETENIDOColumn) = value
            End Set
        End Property

        Public Property NUMERO_CERTIFICADO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.NUMERO_CERTIFICADOColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CERTIFICADO' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.NUMERO_CERTIFICADOColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsTIPONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.TIPOColumn)
        End Function

        Public Sub SetTIPONull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.TIPOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_RETENIDONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.IMPORTE_RETENIDOColumn)
        End Function

        Public Sub SetIMPORTE_RETENIDONull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.IMPORTE_RETENIDOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CERTIFICADONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.NUMERO_CERTIFICADOColumn)
        End Function

        Public Sub SetNUMERO_CERTIFICADONull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.NUMERO_CERTIFICADOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow)

        Private columnFECHA As Global.System.Data.DataColumn
        Private columnCODIGO_JURISDICCION As Global.System.Data.DataColumn
        Private columnNUMERO_SUCURSAL As Global.System.Data.DataColumn
        Private columnNUMERO_CONSTANCIA As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB"
            Me.InitClass()
        End Sub

        Public ReadOnly Property FECHAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA
            End Get
        End Property

        Public ReadOnly Property CODIGO_JURISDICCIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_JURISDICCION
            End Get
        End Property

        Public ReadOnly Property NUMERO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property NUMERO_CONSTANCIAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CONSTANCIA
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChanging As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChanged As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowDeleting As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowDeleted As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow(ByVal row As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnFECHA = MyBase.Columns("FECHA")
            Me.columnCODIGO_JURISDICCION = MyBase.Columns("CODIGO_JURISDICCION")
            Me.columnNUMERO_SUCURSAL = MyBase.Columns("NUMERO_SUCURSAL")
            Me.columnNUMERO_CONSTANCIA = MyBase.Columns("NUMERO_CONSTANCIA")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnFECHA = New Global.System.Data.DataColumn("FECHA", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA)
            Me.columnCODIGO_JURISDICCION = New Global.System.Data.DataColumn("CODIGO_JURISDICCION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_JURISDICCION)
            Me.columnNUMERO_SUCURSAL = New Global.System.Data.DataColumn("NUMERO_SUCURSAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_SUCURSAL)
            Me.columnNUMERO_CONSTANCIA = New Global.System.Data.DataColumn("NUMERO_CONSTANCIA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CONSTANCIA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow() As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChanged(Me, New ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChanging(Me, New ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowDeleted(Me, New ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowDeleting(Me, New ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB = CType(Me.Table, ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBDataTable)
        End Sub

        Public Property FECHA() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.FECHAColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA' in table 'ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.FECHAColumn) = value
            End Set
        End Property

        Public Property CODIGO_JURISDICCION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.CODIGO_JURISDICCIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_JURISDICCION' in table 'ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.CODIGO_JURISDICCIONColumn) = value
            End Set
        End Property

        Public Property NUMERO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.NUMERO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_SUCURSAL' in table 'ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.NUMERO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property NUMERO_CONSTANCIA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.NUMERO_CONSTANCIAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CONSTANCIA' in table 'ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.NUMERO_CONSTANCIAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.IMPORTEColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsFECHANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.FECHAColumn)
        End Function

        Public Sub SetFECHANull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.FECHAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_JURISDICCIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.CODIGO_JURISDICCIONColumn)
        End Function

        Public Sub SetCODIGO_JURISDICCIONNull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.CODIGO_JURISDICCIONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.NUMERO_SUCURSALColumn)
        End Function

        Public Sub SetNUMERO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.NUMERO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CONSTANCIANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.NUMERO_CONSTANCIAColumn)
        End Function

        Public Sub SetNUMERO_CONSTANCIANull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.NUMERO_CONSTANCIAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_TARJETAS_CREDITODataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_TARJETAS_CREDITORow)

        Private columnNOMBRE As Global.System.Data.DataColumn
        Private columnNUMERO_CUPON As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_TARJETAS_CREDITO"
            Me.InitClass()
        End Sub

        Public ReadOnly Property NOMBREColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNOMBRE
            End Get
        End Property

        Public ReadOnly Property NUMERO_CUPONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CUPON
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_TARJETAS_CREDITORow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_TARJETAS_CREDITORow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_TARJETAS_CREDITORowChanging As ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_TARJETAS_CREDITORowChanged As ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_TARJETAS_CREDITORowDeleting As ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_TARJETAS_CREDITORowDeleted As ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_TARJETAS_CREDITORow(ByVal row As ASIENTOS_TESORERIA_TARJETAS_CREDITORow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnNOMBRE = MyBase.Columns("NOMBRE")
            Me.columnNUMERO_CUPON = MyBase.Columns("NUMERO_CUPON")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnNOMBRE = New Global.System.Data.DataColumn("NOMBRE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNOMBRE)
            Me.columnNUMERO_CUPON = New Global.System.Data.DataColumn("NUMERO_CUPON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CUPON)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_TARJETAS_CREDITORow() As ASIENTOS_TESORERIA_TARJETAS_CREDITORow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_TARJETAS_CREDITORow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_TARJETAS_CREDITORow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_TARJETAS_CREDITORow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_TARJETAS_CREDITORowChanged(Me, New ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TARJETAS_CREDITORow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_TARJETAS_CREDITORowChanging(Me, New ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TARJETAS_CREDITORow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_TARJETAS_CREDITORowDeleted(Me, New ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TARJETAS_CREDITORow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_TARJETAS_CREDITORowDeleting(Me, New ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TARJETAS_CREDITORow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_TARJETAS_CREDITORow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_TARJETAS_CREDITO As ASIENTOS_TESORERIA_TARJETAS_CREDITODataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO = CType(Me.Table, ASIENTOS_TESORERIA_TARJETAS_CREDITODataTable)
        End Sub

        Public Property NOMBRE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.NOMBREColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOMBRE' in table 'ASIENTOS_TESORERIA_TARJETAS_CREDITO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.NOMBREColumn) = value
            End Set
        End Property

        Public Property NUMERO_CUPON() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.NUMERO_CUPONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CUPON' in table 'ASIENTOS_TESORERIA_TARJETAS_CREDITO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.NUMERO_CUPONColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_TARJETAS_CREDITO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.IMPORTEColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_TARJETAS_CREDITO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsNOMBRENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.NOMBREColumn)
        End Function

        Public Sub SetNOMBRENull()
            Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.NOMBREColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CUPONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.NUMERO_CUPONColumn)
        End Function

        Public Sub SetNUMERO_CUPONNull()
            Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.NUMERO_CUPONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_TARJETAS_CREDITO.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_TARJETAS_CREDITORowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_TARJETAS_CREDITORow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_TARJETAS_CREDITORow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_TARJETAS_CREDITORow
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

    Public Delegate Sub ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_TARJETAS_DEBITODataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_TARJETAS_DEBITORow)

        Private columnNOMBRE As Global.System.Data.DataColumn
        Private columnNUMERO_CUPON As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_TARJETAS_DEBITO"
            Me.InitClass()
        End Sub

        Public ReadOnly Property NOMBREColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNOMBRE
            End Get
        End Property

        Public ReadOnly Property NUMERO_CUPONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CUPON
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_TARJETAS_DEBITORow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_TARJETAS_DEBITORow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_TARJETAS_DEBITORowChanging As ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_TARJETAS_DEBITORowChanged As ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_TARJETAS_DEBITORowDeleting As ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_TARJETAS_DEBITORowDeleted As ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_TARJETAS_DEBITORow(ByVal row As ASIENTOS_TESORERIA_TARJETAS_DEBITORow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnNOMBRE = MyBase.Columns("NOMBRE")
            Me.columnNUMERO_CUPON = MyBase.Columns("NUMERO_CUPON")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnNOMBRE = New Global.System.Data.DataColumn("NOMBRE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNOMBRE)
            Me.columnNUMERO_CUPON = New Global.System.Data.DataColumn("NUMERO_CUPON", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CUPON)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_TARJETAS_DEBITORow() As ASIENTOS_TESORERIA_TARJETAS_DEBITORow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_TARJETAS_DEBITORow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_TARJETAS_DEBITORow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_TARJETAS_DEBITORow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_TARJETAS_DEBITORowChanged(Me, New ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TARJETAS_DEBITORow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_TARJETAS_DEBITORowChanging(Me, New ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TARJETAS_DEBITORow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_TARJETAS_DEBITORowDeleted(Me, New ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TARJETAS_DEBITORow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_TARJETAS_DEBITORowDeleting(Me, New ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TARJETAS_DEBITORow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_TARJETAS_DEBITORow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_TARJETAS_DEBITO As ASIENTOS_TESORERIA_TARJETAS_DEBITODataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO = CType(Me.Table, ASIENTOS_TESORERIA_TARJETAS_DEBITODataTable)
        End Sub

        Public Property NOMBRE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.NOMBREColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOMBRE' in table 'ASIENTOS_TESORERIA_TARJETAS_DEBITO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.NOMBREColumn) = value
            End Set
        End Property

        Public Property NUMERO_CUPON() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.NUMERO_CUPONColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CUPON' in table 'ASIENTOS_TESORERIA_TARJETAS_DEBITO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.NUMERO_CUPONColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_TARJETAS_DEBITO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.IMPORTEColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_TARJETAS_DEBITO' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsNOMBRENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.NOMBREColumn)
        End Function

        Public Sub SetNOMBRENull()
            Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.NOMBREColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CUPONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.NUMERO_CUPONColumn)
        End Function

        Public Sub SetNUMERO_CUPONNull()
            Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.NUMERO_CUPONColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_TARJETAS_DEBITO.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_TARJETAS_DEBITORowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_TARJETAS_DEBITORow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_TARJETAS_DEBITORow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_TARJETAS_DEBITORow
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

    Public Delegate Sub ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSDataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow)

        Private columnCODIGO_BANCO As Global.System.Data.DataColumn
        Private columnCODIGO_SUCURSAL As Global.System.Data.DataColumn
        Private columnNOMBRE_BANCO As Global.System.Data.DataColumn
        Private columnNUMERO_CUENTA As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS"
            Me.InitClass()
        End Sub

        Public ReadOnly Property CODIGO_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_BANCO
            End Get
        End Property

        Public ReadOnly Property CODIGO_SUCURSALColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCODIGO_SUCURSAL
            End Get
        End Property

        Public ReadOnly Property NOMBRE_BANCOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNOMBRE_BANCO
            End Get
        End Property

        Public ReadOnly Property NUMERO_CUENTAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO_CUENTA
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChanging As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChanged As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowDeleting As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowDeleted As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow(ByVal row As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnCODIGO_BANCO = MyBase.Columns("CODIGO_BANCO")
            Me.columnCODIGO_SUCURSAL = MyBase.Columns("CODIGO_SUCURSAL")
            Me.columnNOMBRE_BANCO = MyBase.Columns("NOMBRE_BANCO")
            Me.columnNUMERO_CUENTA = MyBase.Columns("NUMERO_CUENTA")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnCODIGO_BANCO = New Global.System.Data.DataColumn("CODIGO_BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_BANCO)
            Me.columnCODIGO_SUCURSAL = New Global.System.Data.DataColumn("CODIGO_SUCURSAL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCODIGO_SUCURSAL)
            Me.columnNOMBRE_BANCO = New Global.System.Data.DataColumn("NOMBRE_BANCO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNOMBRE_BANCO)
            Me.columnNUMERO_CUENTA = New Global.System.Data.DataColumn("NUMERO_CUENTA", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO_CUENTA)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow() As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChanged(Me, New ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChanging(Me, New ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowDeleted(Me, New ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowDeleting(Me, New ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSDataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS = CType(Me.Table, ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSDataTable)
        End Sub

        Public Property CODIGO_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_BANCO' in table 'ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_BANCOColumn) = value
            End Set
        End Property

        Public Property CODIGO_SUCURSAL() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_SUCURSALColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CODIGO_SUCURSAL' in table 'ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_SUCURSALColumn) = value
            End Set
        End Property

        Public Property NOMBRE_BANCO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NOMBRE_BANCOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOMBRE_BANCO' in table 'ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NOMBRE_BANCOColumn) = value
            End Set
        End Property

        Public Property NUMERO_CUENTA() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NUMERO_CUENTAColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO_CUENTA' in table 'ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NUMERO_CUENTAColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.IMPORTEColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsCODIGO_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_BANCOColumn)
        End Function

        Public Sub SetCODIGO_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCODIGO_SUCURSALNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_SUCURSALColumn)
        End Function

        Public Sub SetCODIGO_SUCURSALNull()
            Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_SUCURSALColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNOMBRE_BANCONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NOMBRE_BANCOColumn)
        End Function

        Public Sub SetNOMBRE_BANCONull()
            Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NOMBRE_BANCOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERO_CUENTANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NUMERO_CUENTAColumn)
        End Function

        Public Sub SetNUMERO_CUENTANull()
            Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NUMERO_CUENTAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow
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

    Public Delegate Sub ASIENTOS_TESORERIA_VALES_COMPRARowChangeEventHandler(ByVal sender As Object, ByVal e As ASIENTOS_TESORERIA_VALES_COMPRARowChangeEvent)

    Partial Public Class ASIENTOS_TESORERIA_VALES_COMPRADataTable
        Inherits Global.System.Data.TypedTableBase(Of ASIENTOS_TESORERIA_VALES_COMPRARow)

        Private columnREGISTRO_VALE_COMPRA As Global.System.Data.DataColumn
        Private columnSERIE As Global.System.Data.DataColumn
        Private columnNUMERO As Global.System.Data.DataColumn
        Private columnFECHA As Global.System.Data.DataColumn
        Private columnNOMBRE As Global.System.Data.DataColumn
        Private columnUSUARIO As Global.System.Data.DataColumn
        Private columnIMPORTE_VALE As Global.System.Data.DataColumn
        Private columnIMPORTE As Global.System.Data.DataColumn
        Private columnRENGLON_IMPUTACION As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ASIENTOS_TESORERIA_VALES_COMPRA"
            Me.InitClass()
        End Sub

        Public ReadOnly Property REGISTRO_VALE_COMPRAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnREGISTRO_VALE_COMPRA
            End Get
        End Property

        Public ReadOnly Property SERIEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSERIE
            End Get
        End Property

        Public ReadOnly Property NUMEROColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNUMERO
            End Get
        End Property

        Public ReadOnly Property FECHAColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFECHA
            End Get
        End Property

        Public ReadOnly Property NOMBREColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNOMBRE
            End Get
        End Property

        Public ReadOnly Property USUARIOColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnUSUARIO
            End Get
        End Property

        Public ReadOnly Property IMPORTE_VALEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE_VALE
            End Get
        End Property

        Public ReadOnly Property IMPORTEColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIMPORTE
            End Get
        End Property

        Public ReadOnly Property RENGLON_IMPUTACIONColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRENGLON_IMPUTACION
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ASIENTOS_TESORERIA_VALES_COMPRARow
            Get
                Return CType(Me.Rows(index), ASIENTOS_TESORERIA_VALES_COMPRARow)
            End Get
        End Property

        Public Event ASIENTOS_TESORERIA_VALES_COMPRARowChanging As ASIENTOS_TESORERIA_VALES_COMPRARowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_VALES_COMPRARowChanged As ASIENTOS_TESORERIA_VALES_COMPRARowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_VALES_COMPRARowDeleting As ASIENTOS_TESORERIA_VALES_COMPRARowChangeEventHandler
        Public Event ASIENTOS_TESORERIA_VALES_COMPRARowDeleted As ASIENTOS_TESORERIA_VALES_COMPRARowChangeEventHandler

        Public Overloads Sub AddASIENTOS_TESORERIA_VALES_COMPRARow(ByVal row As ASIENTOS_TESORERIA_VALES_COMPRARow)
            Me.Rows.Add(row)
        End Sub

        Friend Sub InitVars()
            Me.columnREGISTRO_VALE_COMPRA = MyBase.Columns("REGISTRO_VALE_COMPRA")
            Me.columnSERIE = MyBase.Columns("SERIE")
            Me.columnNUMERO = MyBase.Columns("NUMERO")
            Me.columnFECHA = MyBase.Columns("FECHA")
            Me.columnNOMBRE = MyBase.Columns("NOMBRE")
            Me.columnUSUARIO = MyBase.Columns("USUARIO")
            Me.columnIMPORTE_VALE = MyBase.Columns("IMPORTE_VALE")
            Me.columnIMPORTE = MyBase.Columns("IMPORTE")
            Me.columnRENGLON_IMPUTACION = MyBase.Columns("RENGLON_IMPUTACION")
        End Sub

        Private Sub InitClass()
            Me.columnREGISTRO_VALE_COMPRA = New Global.System.Data.DataColumn("REGISTRO_VALE_COMPRA", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnREGISTRO_VALE_COMPRA)
            Me.columnSERIE = New Global.System.Data.DataColumn("SERIE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSERIE)
            Me.columnNUMERO = New Global.System.Data.DataColumn("NUMERO", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNUMERO)
            Me.columnFECHA = New Global.System.Data.DataColumn("FECHA", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFECHA)
            Me.columnNOMBRE = New Global.System.Data.DataColumn("NOMBRE", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNOMBRE)
            Me.columnUSUARIO = New Global.System.Data.DataColumn("USUARIO", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnUSUARIO)
            Me.columnIMPORTE_VALE = New Global.System.Data.DataColumn("IMPORTE_VALE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE_VALE)
            Me.columnIMPORTE = New Global.System.Data.DataColumn("IMPORTE", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIMPORTE)
            Me.columnRENGLON_IMPUTACION = New Global.System.Data.DataColumn("RENGLON_IMPUTACION", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRENGLON_IMPUTACION)
        End Sub

        Public Function NewASIENTOS_TESORERIA_VALES_COMPRARow() As ASIENTOS_TESORERIA_VALES_COMPRARow
            Return CType(Me.NewRow, ASIENTOS_TESORERIA_VALES_COMPRARow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ASIENTOS_TESORERIA_VALES_COMPRARow(builder)
        End Function

        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ASIENTOS_TESORERIA_VALES_COMPRARow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ASIENTOS_TESORERIA_VALES_COMPRARowChanged(Me, New ASIENTOS_TESORERIA_VALES_COMPRARowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_VALES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ASIENTOS_TESORERIA_VALES_COMPRARowChanging(Me, New ASIENTOS_TESORERIA_VALES_COMPRARowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_VALES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ASIENTOS_TESORERIA_VALES_COMPRARowDeleted(Me, New ASIENTOS_TESORERIA_VALES_COMPRARowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_VALES_COMPRARow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ASIENTOS_TESORERIA_VALES_COMPRARowDeleting(Me, New ASIENTOS_TESORERIA_VALES_COMPRARowChangeEvent(CType(e.Row, ASIENTOS_TESORERIA_VALES_COMPRARow), e.Action))
        End Sub

    End Class

    Partial Public Class ASIENTOS_TESORERIA_VALES_COMPRARow
        Inherits Global.System.Data.DataRow

        Private tableASIENTOS_TESORERIA_VALES_COMPRA As ASIENTOS_TESORERIA_VALES_COMPRADataTable

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableASIENTOS_TESORERIA_VALES_COMPRA = CType(Me.Table, ASIENTOS_TESORERIA_VALES_COMPRADataTable)
        End Sub

        Public Property REGISTRO_VALE_COMPRA() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.REGISTRO_VALE_COMPRAColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'REGISTRO_VALE_COMPRA' in table 'ASIENTOS_TESORERIA_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.REGISTRO_VALE_COMPRAColumn) = value
            End Set
        End Property

        Public Property SERIE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.SERIEColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SERIE' in table 'ASIENTOS_TESORERIA_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.SERIEColumn) = value
            End Set
        End Property

        Public Property NUMERO() As Integer
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.NUMEROColumn), Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NUMERO' in table 'ASIENTOS_TESORERIA_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Integer)
                Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.NUMEROColumn) = value
            End Set
        End Property

        Public Property FECHA() As Date
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.FECHAColumn), Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FECHA' in table 'ASIENTOS_TESORERIA_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Date)
                Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.FECHAColumn) = value
            End Set
        End Property

        Public Property NOMBRE() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.NOMBREColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NOMBRE' in table 'ASIENTOS_TESORERIA_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.NOMBREColumn) = value
            End Set
        End Property

        Public Property USUARIO() As String
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.USUARIOColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'USUARIO' in table 'ASIENTOS_TESORERIA_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.USUARIOColumn) = value
            End Set
        End Property

        Public Property IMPORTE_VALE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.IMPORTE_VALEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE_VALE' in table 'ASIENTOS_TESORERIA_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.IMPORTE_VALEColumn) = value
            End Set
        End Property

        Public Property IMPORTE() As Decimal
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.IMPORTEColumn), Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IMPORTE' in table 'ASIENTOS_TESORERIA_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.IMPORTEColumn) = value
            End Set
        End Property

        Public Property RENGLON_IMPUTACION() As Short
            Get
                Try
                    Return CType(Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.RENGLON_IMPUTACIONColumn), Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RENGLON_IMPUTACION' in table 'ASIENTOS_TESORERIA_VALES_COMPRA' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Short)
                Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.RENGLON_IMPUTACIONColumn) = value
            End Set
        End Property

        Public Function IsREGISTRO_VALE_COMPRANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.REGISTRO_VALE_COMPRAColumn)
        End Function

        Public Sub SetREGISTRO_VALE_COMPRANull()
            Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.REGISTRO_VALE_COMPRAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsSERIENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.SERIEColumn)
        End Function

        Public Sub SetSERIENull()
            Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.SERIEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNUMERONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.NUMEROColumn)
        End Function

        Public Sub SetNUMERONull()
            Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.NUMEROColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsFECHANull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.FECHAColumn)
        End Function

        Public Sub SetFECHANull()
            Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.FECHAColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNOMBRENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.NOMBREColumn)
        End Function

        Public Sub SetNOMBRENull()
            Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.NOMBREColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsUSUARIONull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.USUARIOColumn)
        End Function

        Public Sub SetUSUARIONull()
            Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.USUARIOColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTE_VALENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.IMPORTE_VALEColumn)
        End Function

        Public Sub SetIMPORTE_VALENull()
            Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.IMPORTE_VALEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsIMPORTENull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.IMPORTEColumn)
        End Function

        Public Sub SetIMPORTENull()
            Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.IMPORTEColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsRENGLON_IMPUTACIONNull() As Boolean
            Return Me.IsNull(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.RENGLON_IMPUTACIONColumn)
        End Function

        Public Sub SetRENGLON_IMPUTACIONNull()
            Me(Me.tableASIENTOS_TESORERIA_VALES_COMPRA.RENGLON_IMPUTACIONColumn) = Global.System.Convert.DBNull
        End Sub

    End Class

    Public Class ASIENTOS_TESORERIA_VALES_COMPRARowChangeEvent
        Inherits Global.System.EventArgs

        Private eventRow As ASIENTOS_TESORERIA_VALES_COMPRARow
        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As ASIENTOS_TESORERIA_VALES_COMPRARow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As ASIENTOS_TESORERIA_VALES_COMPRARow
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
