' Completes the final weighing of a raw-material purchase ticket. The form loads an initial
' weighbridge ticket, takes the exit weight and a waste percentage, records the producer or farm,
' the INYM operator, the harvester crew and the lot, and sets the destination warehouse. The
' constructor binds three lookup combos, Load fills the entry data for the record in
' PARAMETRO_REGISTRO_TIQUE_BASCULA_INICIAL, and the LostFocus handlers keep names and the waste
' and net totals in step with what is typed. cmdGrabar runs its checks in a fixed order and stops
' at the first failure. Only when every check passes does it set CANCELADO to False and close,
' leaving the results in CANCELADO, NUMERO_ALMACEN and the controls.
Imports TelvoRo.Module2
Imports TelvoRo.mTiposGeneral
Imports Fenix_Mensajes_Pantalla_GT
Imports TelvoRo

Public Class frmMovimientos_tique_compra_pesaje_final

    ''' <summary>
    ''' Starts True, so any close other than a completed Grabar, including the window's close box,
    ''' reports the form as cancelled; only the end of cmdGrabar_Click sets it to False.
    ''' </summary>
    Public CANCELADO As Boolean = True
    ''' <summary>
    ''' Together with REGISTRO_CUIT, this keys the TIQUES_BASCULA_INICIAL row; it must be set before
    ''' the form is shown because Load reads it, and Load and cmdGrabar both fetch the raw material
    ''' code with it.
    ''' </summary>
    Public PARAMETRO_REGISTRO_TIQUE_BASCULA_INICIAL As Integer
    ''' <summary>
    ''' Destination warehouse set in cmdGrabar: chosen by the user through oBuscar_almacen when the
    ''' product has warehouse rows, otherwise the default from oTABLA_ITEMS_VENTA_ALMACENES; its
    ''' current value is handed to the search.
    ''' </summary>
    Public NUMERO_ALMACEN As Int16

    ''' <summary>
    ''' Binds the three lookup combos after InitializeComponent has created them. Each display text
    ''' is built in SQL as the type number, a dash and the description, e.g. TIPO 3 gives '3 - '
    ''' followed by the description, because STR pads the number and LTRIM strips the padding; each
    ''' list is sorted by TIPO.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Using DATAADAPTER_A As _
            New System.Data.SqlClient.SqlDataAdapter("SELECT TIPO, " &
                                                     "LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION_TIPO " &
                                                     "FROM TIPOS_PRODUCTOR_MATERIA_PRIMA",
                                                     TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim DATATABLE_PRODUCTOR As New DataTable
            DATAADAPTER_A.Fill(DATATABLE_PRODUCTOR)
            Dim mBindingSource_productor As New BindingSource
            mBindingSource_productor.DataSource = DATATABLE_PRODUCTOR
            mBindingSource_productor.Sort = "TIPO"
            txtTipo_productor.DisplayMember = "DESCRIPCION_TIPO"
            txtTipo_productor.ValueMember = "TIPO"
            txtTipo_productor.DataSource = mBindingSource_productor
            ' No producer type is preselected, so SelectedValue stays Nothing until the user
            ' chooses one, and cmdGrabar's first check catches an omission.
            txtTipo_productor.SelectedIndex = -1
        End Using
        Using DATAADAPTER_B As _
            New System.Data.SqlClient.SqlDataAdapter("SELECT TIPO, " &
                                                     "LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION_TIPO " &
                                                     "FROM TIPOS_OPERADOR_INYM",
                                                     TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim DATATABLE_OPERADOR As New DataTable
            DATAADAPTER_B.Fill(DATATABLE_OPERADOR)
            ' Appends an all-null row so the operator combo offers a blank choice; with the
            ' ascending TIPO sort the null row comes first, so index 0 below selects it and
            ' cmdGrabar sees it as DBNull.
            DATATABLE_OPERADOR.Rows.Add(DATATABLE_OPERADOR.NewRow)
            Dim mBindingSource_operador As New BindingSource
            mBindingSource_operador.DataSource = DATATABLE_OPERADOR
            mBindingSource_operador.Sort = "TIPO"
            txtTipo_operador.DisplayMember = "DESCRIPCION_TIPO"
            txtTipo_operador.ValueMember = "TIPO"
            txtTipo_operador.DataSource = mBindingSource_operador
            txtTipo_operador.SelectedIndex = 0
        End Using
        Using DATAADAPTER_C As _
            New System.Data.SqlClient.SqlDataAdapter("SELECT TIPO, " &
                                                     "LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION " &
                                                     "FROM TIPOS_COSECHADOR",
                                                     TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim DATATABLE_COSECHADOR As New DataTable
            DATAADAPTER_C.Fill(DATATABLE_COSECHADOR)
            Dim mBindingSource_cosechador As New BindingSource
            mBindingSource_cosechador.DataSource = DATATABLE_COSECHADOR
            mBindingSource_cosechador.Sort = "TIPO"
            txtTipo_cosechador.DisplayMember = "DESCRIPCION"
            txtTipo_cosechador.ValueMember = "TIPO"
            txtTipo_cosechador.DataSource = mBindingSource_cosechador
            ' The harvester type also starts unselected; cmdGrabar rejects a Nothing value and the
            ' SelectedIndexChanged handler ignores it.
            txtTipo_cosechador.SelectedIndex = -1
        End Using
    End Sub

    ''' <summary>
    ''' Fills the entry side from the initial weighbridge ticket. A row must exist for REGISTRO_CUIT
    ''' and PARAMETRO_REGISTRO_TIQUE_BASCULA_INICIAL, since the reader is read once and its columns
    ''' are used directly; e.g. REGISTRO 42 shows as 0000000042 and a weight of 12500 as 12,500.00.
    ''' </summary>
    Private Sub frmMovimientos_tique_bascula_salida_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Me.Load
        Using SQLCON As New SqlClient.SqlConnection(TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            SQLCON.Open()
            Using sqlcmd_IMPRESION_CARD As New SqlClient.SqlCommand(
                "SELECT * FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", SQLCON)
                sqlcmd_IMPRESION_CARD.Parameters.AddWithValue("@REGISTRO_CUIT", TelvoRo.mDB.REGISTRO_CUIT)
                sqlcmd_IMPRESION_CARD.Parameters.AddWithValue("@REGISTRO", PARAMETRO_REGISTRO_TIQUE_BASCULA_INICIAL)
                Dim SQLR_IMPRESION_CARD As SqlClient.SqlDataReader = sqlcmd_IMPRESION_CARD.ExecuteReader
                SQLR_IMPRESION_CARD.Read()
                txtRegistro.Text = Format(SQLR_IMPRESION_CARD("REGISTRO"), "0000000000")
                txtFecha_entrada.Text = Format(SQLR_IMPRESION_CARD("FECHA"), "dd/MM/yyyy")
                txtNumero_bascula.Text = Format(SQLR_IMPRESION_CARD("NUMERO_BASCULA"), "00")
                txtDescripcion_producto.Text = TelvoRo.oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(SQLR_IMPRESION_CARD("CODIGO_MATERIA_PRIMA").ToString, Nothing)
                txtPeso_entrada.Text = Format(SQLR_IMPRESION_CARD("PESO"), "###,###,##0.00")
                ' Waste starts at zero percent so TOTALIZA can parse it as soon as an exit weight
                ' is entered.
                txtPorcentaje_desperdicio.Text = Format(0, "###,###,##0.00")
                ' evalua stock por lote según CODIGO
                Dim CODIGO_MATERIA_PRIMA_inicial As String = TelvoRo.oTIQUES_BASCULA_INICIAL.SELECT_CODIGO_MATERIA_PRIMA(Me.PARAMETRO_REGISTRO_TIQUE_BASCULA_INICIAL)
                txtNumero_lote.Enabled = True
                ' Lot numbers apply only to products stocked by lot. Those get a default of the
                ' entry year followed by the two-digit month (yyyyMM), parsed back from the date
                ' just shown. For other products the field is disabled, matching cmdGrabar's rule
                ' that they carry no lot.
                If TelvoRo.oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(CODIGO_MATERIA_PRIMA_inicial) Then
                    txtNumero_lote.Text = Format(DateTime.Parse(txtFecha_entrada.Text), "yyyyMM")
                Else
                    txtNumero_lote.Enabled = False
                End If
                txtNumero_remito.Text = SQLR_IMPRESION_CARD("NUMERO_REMITO").ToString
                SQLR_IMPRESION_CARD.Close()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Opens the crew-leader search, where a result of 0 means nothing was chosen and leaves the
    ''' fields untouched. Focusing the number box and sending TAB moves focus off it, so its
    ''' LostFocus handler runs and re-reads the name.
    ''' </summary>
    Private Sub cmdBuscarCuadrillero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdBuscarCuadrillero.Click
        Dim mNUMERO_CUADRILLERO As Integer = mBuscarCuadrillero.BuscarCuadrilleroFacil()
        If mNUMERO_CUADRILLERO <> 0 Then
            txtNumero_cuadrillero.Text = mNUMERO_CUADRILLERO.ToString
            txtNombre_cuadrillero.Text = TelvoRo.oTABLA_CUADRILLEROS.SELECT_NOMBRE(mNUMERO_CUADRILLERO)
            txtNumero_cuadrillero.Focus()
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPeso_salida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_salida.GotFocus
        txtPeso_salida.SelectAll()
    End Sub

    ''' <summary>
    ''' Keystroke filtering is delegated to the shared KeyPressed helper with the mode given here;
    ''' the other inputs follow the same pattern with their own modes.
    ''' </summary>
    Private Sub txtPeso_salida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtPeso_salida.KeyPress
        KeyPressed(e, KeyPressedENUM.DecimalTrueCadena)
    End Sub

    ''' <summary>
    ''' Reformats the exit weight and recomputes totals only when both it and the waste percentage
    ''' parse; otherwise the text stays as typed and the totals keep their previous values.
    ''' </summary>
    Private Sub txtPeso_salida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_salida.LostFocus
        Dim mPESO_SALIDA As Decimal
        Dim mPESO_DESPERDICIO_PORCENTAJE As Decimal
        If Decimal.TryParse(txtPeso_salida.Text, mPESO_SALIDA) AndAlso
            Decimal.TryParse(txtPorcentaje_desperdicio.Text, mPESO_DESPERDICIO_PORCENTAJE) Then
            txtPeso_salida.Text = Format(mPESO_SALIDA, "###,###,##0.00")
            TOTALIZA()
        End If
    End Sub

    Private Sub txtNumero_cuadrillero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtNumero_cuadrillero.GotFocus
        txtNumero_cuadrillero.SelectAll()
    End Sub

    ''' <summary>
    ''' F3 opens the same search as the button.
    ''' </summary>
    Private Sub txtNumero_cuadrillero_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero_cuadrillero.KeyDown
        If e.KeyCode = Keys.F3 Then
            cmdBuscarCuadrillero_Click(sender, e)
        End If
    End Sub

    Private Sub txtNumero_cuadrillero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtNumero_cuadrillero.KeyPress
        KeyPressed(e, KeyPressedENUM.Entero)
    End Sub

    ''' <summary>
    ''' Refreshes the crew leader's name for crew harvesting, where an unparseable or unknown number
    ''' blanks it; own harvesting always blanks the name.
    ''' </summary>
    Private Sub txtNumero_cuadrillero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtNumero_cuadrillero.LostFocus
        Dim TIPO_COSECHADOR As TiposCosechadorENUM = CByte(txtTipo_cosechador.SelectedValue)
        Select Case TIPO_COSECHADOR
            Case TiposCosechadorENUM.Cuadrilla
                Dim mNUMERO_CUADRILLERO As Integer
                If Integer.TryParse(txtNumero_cuadrillero.Text, mNUMERO_CUADRILLERO) Then
                    If TelvoRo.oTABLA_CUADRILLEROS.EXISTE(mNUMERO_CUADRILLERO) Then
                        txtNombre_cuadrillero.Text = TelvoRo.oTABLA_CUADRILLEROS.SELECT_NOMBRE(mNUMERO_CUADRILLERO)
                    Else
                        txtNombre_cuadrillero.Text = ""
                    End If
                Else
                    txtNombre_cuadrillero.Text = ""
                End If
            Case TiposCosechadorENUM.Propio
                txtNombre_cuadrillero.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Validates in this order: producer type, provider or farm, INYM operator number and type,
    ''' exit weight, lot, harvester type and crew leader, non-negative net weight, and finally the
    ''' warehouse. Each failure exits with focus on the field concerned. Nothing is saved here;
    ''' success only clears CANCELADO and closes.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        If txtTipo_productor.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Indique el tipo de productor.", Me.Text)
            txtTipo_productor.Focus()
            Exit Sub
        End If
        ' A producer with CUIT must name a provider; one without CUIT may leave the farm number
        ' empty only after confirming, with No as the default button.
        If CByte(txtTipo_productor.SelectedValue) = TiposProductorMateriaPrimaENUM.Productor_con_CUIT AndAlso
            txtNumero_proveedor.Text = "" Then
            oMessageBox.MostrarError("Número de proveedor.", Me.Text)
            txtNumero_proveedor.Focus()
            Exit Sub
        End If
        If CByte(txtTipo_productor.SelectedValue) = TiposProductorMateriaPrimaENUM.Productor_sin_CUIT AndAlso
            txtNumero_proveedor.Text = "" AndAlso
            MessageBox.Show("No especificó el número de chacra." & vbNewLine & vbNewLine & "Ignoarar y continuar?",
                            "ATENCION",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            txtNumero_proveedor.Focus()
            Exit Sub
        End If
        Dim mPESO_SALIDA As Decimal
        Dim mPESO_DESPERDICIO_PORCENTAJE As Decimal
        ' A non-empty number must be an integer and must exist in the table matching the producer
        ' type: providers for producers with CUIT, farms otherwise.
        If txtNumero_proveedor.Text <> "" Then
            Dim mNUMERO_PROVEEDOR As Integer
            If Not Integer.TryParse(txtNumero_proveedor.Text, mNUMERO_PROVEEDOR) Then
                oMessageBox.MostrarError("Número de proveedor/chacra inválido.", Me.Text)
                txtNumero_proveedor.Focus()
                Exit Sub
            Else
                If CByte(txtTipo_productor.SelectedValue) = TiposProductorMateriaPrimaENUM.Productor_con_CUIT Then
                    If Not TelvoRo.oTABLA_PROVEEDORES.EXISTE(mNUMERO_PROVEEDOR) Then
                        oMessageBox.MostrarError("Número de proveedor inexistente.", Me.Text)
                        txtNumero_proveedor.Focus()
                        Exit Sub
                    End If
                Else
                    If Not TelvoRo.oTABLA_CHACRAS.EXISTE(mNUMERO_PROVEEDOR) Then
                        oMessageBox.MostrarError("Número de chacra inexistente.", Me.Text)
                        txtNumero_proveedor.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' The missing-operator-number warning applies only to producers other than those without
        ' CUIT. The dialog appears only when the number is empty, and answering No returns to the
        ' field.
        If CByte(txtTipo_productor.SelectedValue) <> TiposProductorMateriaPrimaENUM.Productor_sin_CUIT And
            txtNumero_operador.Text = "" AndAlso
            MessageBox.Show("No se ha establecido el número de operador INYM." & vbNewLine & vbNewLine &
                            "Ignorar y continuar?", "ATENCION",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            txtNumero_operador.Focus()
            Exit Sub
        End If

        ' DBNull here means the blank row added in the constructor is still selected. Producers
        ' without CUIT choose no operator type: the combo is disabled for them.
        If CByte(txtTipo_productor.SelectedValue) <> TiposProductorMateriaPrimaENUM.Productor_sin_CUIT AndAlso
            txtTipo_operador.SelectedValue Is DBNull.Value Then
            oMessageBox.MostrarError("Indique el tipo de operador INYM.", Me.Text, "Si es un producto no regulado indique Otros productos no regulados.")
            txtTipo_operador.Focus()
            Exit Sub
        End If


        ' The exit weight must parse here; unlike the LostFocus handlers, this does not also
        ' require the waste percentage to parse.
        If Not Decimal.TryParse(txtPeso_salida.Text, mPESO_SALIDA) Then
            Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarError("Peso inválido.", Me.Text & vbNewLine & "COMANDO: Grabar.")
            txtPeso_salida.Focus()
            Exit Sub
        End If
        ' evalua stock por lote según CODIGO
        Dim CODIGO_MATERIA_PRIMA_inicial As String = TelvoRo.oTIQUES_BASCULA_INICIAL.SELECT_CODIGO_MATERIA_PRIMA(Me.PARAMETRO_REGISTRO_TIQUE_BASCULA_INICIAL)
        ' Together these two checks make the lot mandatory exactly when the product is stocked by
        ' lot and forbidden otherwise.
        If txtNumero_lote.Text = "" AndAlso TelvoRo.oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(CODIGO_MATERIA_PRIMA_inicial) Then
            oMessageBox.MostrarError("Indique el número de lote.", Me.Text & " > Grabar")
            txtNumero_lote.Focus()
            Exit Sub
        End If
        If txtNumero_lote.Text <> "" AndAlso Not TelvoRo.oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(CODIGO_MATERIA_PRIMA_inicial) Then
            oMessageBox.MostrarError("No se debe indicar el número de lote.", Me.Text & " > Grabar")
            txtNumero_lote.Focus()
            Exit Sub
        End If
        ' A missing harvester type is caught before the cast below, which would otherwise turn
        ' Nothing into 0.
        If txtTipo_cosechador.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Seleccione el tipo de cuadrilla.", Me.Text & vbNewLine & "COMANDO: Grabar.")
            txtTipo_cosechador.Focus()
            Exit Sub
        End If
        ' NUMERO_CUADRILLERO is set only for crew harvesting, where the number must be present, an
        ' integer and an existing crew leader. For own harvesting the crew fields are cleared, so
        ' the form closes with them empty.
        Dim NUMERO_CUADRILLERO As Integer
        Dim TIPO_COSECHADOR As TiposCosechadorENUM = CByte(txtTipo_cosechador.SelectedValue)
        Select Case TIPO_COSECHADOR
            Case TiposCosechadorENUM.Cuadrilla
                ' valida cuadrillero y trae el nombre a pantalla
                If txtNumero_cuadrillero.Text = "" Then
                    oMessageBox.MostrarError("Falta el número de cuadrillero.", Me.Text & vbNewLine & "COMANDO: Grabar.")
                    txtNumero_cuadrillero.Focus()
                    Exit Sub
                Else
                    If Not Integer.TryParse(txtNumero_cuadrillero.Text, NUMERO_CUADRILLERO) Then
                        oMessageBox.MostrarError("Número de cuadrillero inválido.", Me.Text & vbNewLine & "COMANDO: Grabar.")
                        txtNumero_cuadrillero.Focus()
                        Exit Sub
                    Else
                        If Not oTABLA_CUADRILLEROS.EXISTE(NUMERO_CUADRILLERO) Then
                            oMessageBox.MostrarError("Número de cuadrillero inexistente.", Me.Text & vbNewLine & "COMANDO: Grabar.")
                            txtNumero_cuadrillero.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Case TiposCosechadorENUM.Propio
                txtNumero_cuadrillero.Text = ""
                txtNombre_cuadrillero.Text = ""
        End Select

        ' Entry minus exit must not be below zero; e.g. an entry of 5,000.00 and an exit of
        ' 5,200.00 give -200 and are rejected. The waste deduction from TOTALIZA is not part of
        ' this test.
        If CDec(txtPeso_entrada.Text) - mPESO_SALIDA < 0 Then
            oMessageBox.MostrarError("Peso neto negativo.", Me.Text, "Corrija el peso de salida y/o de entrada.")
            txtPeso_salida.Focus()
            Exit Sub
        End If
        ' Products with warehouse rows require the user to pick the destination, and a search
        ' result of 0 leaves the form open with CANCELADO still True. Otherwise the default
        ' warehouse is taken without asking.
        If oTABLA_ITEMS_VENTA_ALMACENES.EXISTE(CODIGO_MATERIA_PRIMA_inicial) Then
            MessageBox.Show("A continuación seleccione el almacén de destino.", "ATENCION",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            oBuscar_almacen.Buscar(Me.NUMERO_ALMACEN)
            If oBuscar_almacen.NUMERO = 0 Then Exit Sub
            NUMERO_ALMACEN = oBuscar_almacen.NUMERO
        Else
            NUMERO_ALMACEN = oTABLA_ITEMS_VENTA_ALMACENES.ALMACEN_DEFAULT
        End If
        ' Clearing CANCELADO before Close marks the entry as completed rather than cancelled.
        Me.CANCELADO = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Explicit cancel, with the same result as closing the window.
    ''' </summary>
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdCancelar.Click
        Me.CANCELADO = True
        Me.Close()
    End Sub

    Private Sub txtNumero_remito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtNumero_remito.GotFocus
        txtNumero_remito.SelectAll()
    End Sub

    Private Sub txtNumero_remito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtNumero_remito.KeyPress
        KeyPressed(e, KeyPressedENUM.CadenaConEspacio)
    End Sub

    Private Sub txtObservaciones_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObservaciones.KeyPress
        KeyPressed(e, KeyPressedENUM.CadenaConEspacio)
    End Sub

    Private Sub txtTipo_cosechador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtTipo_cosechador.KeyPress
        KeyPressed(e, KeyPressedENUM.Entero)
    End Sub

    ''' <summary>
    ''' Crew harvesting enables the crew-leader number and its search button; own harvesting
    ''' disables both. A Nothing selection is ignored so the cast below never sees it.
    ''' </summary>
    Private Sub txtTipo_cosechador_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipo_cosechador.SelectedIndexChanged
        If txtTipo_cosechador.SelectedValue Is Nothing Then Exit Sub
        Dim TIPO_COSECHADOR As TiposCosechadorENUM = CByte(txtTipo_cosechador.SelectedValue)
        Select Case TIPO_COSECHADOR
            Case TiposCosechadorENUM.Cuadrilla
                txtNumero_cuadrillero.Enabled = True
                cmdBuscarCuadrillero.Enabled = True
            Case TiposCosechadorENUM.Propio
                txtNumero_cuadrillero.Enabled = False
                cmdBuscarCuadrillero.Enabled = False
        End Select
    End Sub

    Private Sub txtPorcentaje_desperdicio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorcentaje_desperdicio.GotFocus
        txtPorcentaje_desperdicio.SelectAll()
    End Sub

    Private Sub txtPorcentaje_desperdicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtPorcentaje_desperdicio.KeyPress
        KeyPressed(e, KeyPressedENUM.DecimalTrueCadena)
    End Sub

    ''' <summary>
    ''' Mirrors the exit-weight handler: both fields must parse before the percentage is reformatted
    ''' and the totals recomputed.
    ''' </summary>
    Private Sub txtPorcentaje_desperdicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorcentaje_desperdicio.LostFocus
        Dim mPESO_DESPERDICIO_PORCENTAJE As Decimal
        Dim mPESO_SALIDA As Decimal
        If Decimal.TryParse(txtPorcentaje_desperdicio.Text, mPESO_DESPERDICIO_PORCENTAJE) AndAlso
            Decimal.TryParse(txtPeso_salida.Text, mPESO_SALIDA) Then
            txtPorcentaje_desperdicio.Text = Format(mPESO_DESPERDICIO_PORCENTAJE, "###,###,##0.00")
            TOTALIZA()
        End If
    End Sub

    ''' <summary>
    ''' Waste is a percentage of entry minus exit, passed through Redondeo with 0 as its second
    ''' argument. Net is what remains after also removing the waste. Example: entry 10,000.00, exit
    ''' 2,000.00 and 5% give 8,000 x 5 / 100 = 400, so waste is 400.00 and net 7,600.00. Both
    ''' callers check first that the exit weight and the percentage parse; the entry weight comes
    ''' from Load.
    ''' </summary>
    Private Sub TOTALIZA()
        Dim mPESO_ENTRADA As Decimal = Decimal.Parse(txtPeso_entrada.Text)
        Dim mPESO_SALIDA As Decimal = Decimal.Parse(txtPeso_salida.Text)
        Dim mPESO_DESPERDICIO_PORCENTAJE As Decimal = Decimal.Parse(txtPorcentaje_desperdicio.Text)
        Dim mPESO_DESPERDICIO As Decimal = TelvoRo.mDB.Redondeo((mPESO_ENTRADA - mPESO_SALIDA) * mPESO_DESPERDICIO_PORCENTAJE / 100, 0)
        txtPeso_desperdicio.Text = Format(mPESO_DESPERDICIO, "###,###,##0.00")
        txtPeso_neto.Text = Format(mPESO_ENTRADA - mPESO_SALIDA - mPESO_DESPERDICIO, "###,###,##0.00")
    End Sub

    Private Sub txtNumero_lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_lote.GotFocus
        txtNumero_lote.SelectAll()
    End Sub

    Private Sub txtNumero_lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_lote.KeyPress
        KeyPressed(e, KeyPressedENUM.CadenaConEspacio)
    End Sub

    Private Sub txtTipo_productor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipo_productor.KeyPress
        KeyPressed(e, KeyPressedENUM.Digitos)
    End Sub

    ''' <summary>
    ''' Adapts the form to the producer type. With CUIT, the number is a provider and an INYM
    ''' operator type can be chosen. Without CUIT, it is a farm number and the operator combo is
    ''' disabled, which is why cmdGrabar skips the operator checks for those producers.
    ''' </summary>
    Private Sub txtTipo_productor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipo_productor.SelectedIndexChanged
        If txtTipo_productor.SelectedValue Is Nothing Then
            Exit Sub
        End If
        Dim TIPO_PRODUCTOR As TiposProductorMateriaPrimaENUM = CByte(txtTipo_productor.SelectedValue)
        Select Case TIPO_PRODUCTOR
            Case TiposProductorMateriaPrimaENUM.Productor_con_CUIT
                lblProveedor.Text = "Nº DE PROVEEDOR"
                txtTipo_operador.Enabled = True
            Case TiposProductorMateriaPrimaENUM.Productor_sin_CUIT
                lblProveedor.Text = "Nº DE CHACRA"
                txtTipo_operador.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Opens the provider or farm search according to the producer type, where 0 means nothing was
    ''' chosen. As with the crew search, focus plus TAB triggers the LostFocus lookup, which for
    ''' providers may also preselect the operator type.
    ''' </summary>
    Private Sub cmdBuscarProveedor_Click(sender As Object, e As EventArgs) Handles cmdBuscarProveedor.Click
        Dim TIPO_PRODUCTOR As TiposProductorMateriaPrimaENUM = CByte(txtTipo_productor.SelectedValue)
        Select Case TIPO_PRODUCTOR
            Case TiposProductorMateriaPrimaENUM.Productor_con_CUIT
                Dim NUMERO_PROVEEDOR As Integer = oBuscar_proveedor.Buscar
                If NUMERO_PROVEEDOR = 0 Then Exit Sub
                txtNumero_proveedor.Text = NUMERO_PROVEEDOR.ToString
                txtNombre_proveedor.Text = TelvoRo.oTABLA_PROVEEDORES.SELECT_NOMBRE(NUMERO_PROVEEDOR)
                txtNumero_proveedor.Focus()
                SendKeys.Send("{TAB}")
            Case TiposProductorMateriaPrimaENUM.Productor_sin_CUIT
                Dim mNUMERO_CHACRA As Integer = mBuscar_chacra.BuscarChacra()
                If mNUMERO_CHACRA <> 0 Then
                    txtNumero_proveedor.Text = mNUMERO_CHACRA.ToString
                    txtNombre_proveedor.Text = TelvoRo.oTABLA_CHACRAS.SELECT_NOMBRE(mNUMERO_CHACRA)
                    txtNumero_proveedor.Focus()
                    SendKeys.Send("{TAB}")
                End If
        End Select
    End Sub

    Private Sub txtNumero_proveedor_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_proveedor.GotFocus
        txtNumero_proveedor.SelectAll()
    End Sub

    ''' <summary>
    ''' F3 opens the provider or farm search.
    ''' </summary>
    Private Sub txtNumero_proveedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero_proveedor.KeyDown
        If e.KeyCode = Keys.F3 Then
            cmdBuscarProveedor_Click(sender, e)
        End If
    End Sub

    Private Sub txtNumero_proveedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_proveedor.KeyPress
        KeyPressed(e, KeyPressedENUM.Entero)
    End Sub

    Private Sub txtTipo_operador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipo_operador.KeyPress
        KeyPressed(e, KeyPressedENUM.Digitos)
    End Sub

    ''' <summary>
    ''' Clears the operator number, then fills it from the provider's INYM registration for the
    ''' chosen type. This happens only when the number is an existing provider and the blank row is
    ''' not selected; otherwise the field stays empty.
    ''' </summary>
    Private Sub txtTipo_operador_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipo_operador.SelectedIndexChanged
        Dim mNumero_proveedor As Integer
        txtNumero_operador.Text = ""
        If Integer.TryParse(txtNumero_proveedor.Text, mNumero_proveedor) AndAlso
            TelvoRo.oTABLA_PROVEEDORES.EXISTE(mNumero_proveedor) AndAlso
            txtTipo_operador.SelectedValue IsNot DBNull.Value Then

            txtNumero_operador.Text =
                TelvoRo.oTABLA_PROVEEDORES_OPERADOR_INYM.SELECT_NUMERO_OPERADOR(
                                                                                        Integer.Parse(txtNumero_proveedor.Text),
                                                                                        CByte(txtTipo_operador.SelectedValue))
        End If
    End Sub

    Private Sub txtNumero_operador_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_operador.GotFocus
        txtNumero_operador.SelectAll()
    End Sub

    Private Sub txtNumero_operador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_operador.KeyPress
        KeyPressed(e, KeyPressedENUM.Entero)
    End Sub

    ''' <summary>
    ''' Clears the name first, so an empty, invalid or unknown number leaves it blank, then looks
    ''' the number up in the table that matches the producer type.
    ''' </summary>
    Private Sub txtNumero_proveedor_LostFocus(sender As Object, e As EventArgs) Handles txtNumero_proveedor.LostFocus
        txtNombre_proveedor.Text = ""
        If txtTipo_productor.SelectedValue Is Nothing Then Exit Sub
        Dim NUMERO_PROVEEDOR As Integer
        If Not Integer.TryParse(txtNumero_proveedor.Text, NUMERO_PROVEEDOR) Then Exit Sub
        Dim TIPO_PRODUCTOR As TiposProductorMateriaPrimaENUM = CByte(txtTipo_productor.SelectedValue)
        Select Case TIPO_PRODUCTOR
            Case TiposProductorMateriaPrimaENUM.Productor_con_CUIT
                If TelvoRo.oTABLA_PROVEEDORES.EXISTE(NUMERO_PROVEEDOR) Then
                    txtNombre_proveedor.Text = TelvoRo.oTABLA_PROVEEDORES.SELECT_NOMBRE(NUMERO_PROVEEDOR)
                    ' A provider with exactly one INYM registration gets its operator type
                    ' selected automatically. The handler is called directly so the operator
                    ' number is filled even when that type was already selected and no change
                    ' event fires.
                    If TelvoRo.oTABLA_PROVEEDORES_OPERADOR_INYM.SELECT_COUNT(NUMERO_PROVEEDOR) = 1 Then
                        Me.txtTipo_operador.SelectedValue =
                        TelvoRo.oTABLA_PROVEEDORES_OPERADOR_INYM.SELECT_TIPO(NUMERO_PROVEEDOR)
                        txtTipo_operador_SelectedIndexChanged(txtTipo_operador, EventArgs.Empty)
                    End If
                Else
                    txtNombre_proveedor.Text = ""
                End If
            Case TiposProductorMateriaPrimaENUM.Productor_sin_CUIT
                If TelvoRo.oTABLA_CHACRAS.EXISTE(NUMERO_PROVEEDOR) Then
                    txtNombre_proveedor.Text = TelvoRo.oTABLA_CHACRAS.SELECT_NOMBRE(NUMERO_PROVEEDOR)
                Else
                    txtNombre_proveedor.Text = ""
                End If
        End Select
    End Sub
End Class
