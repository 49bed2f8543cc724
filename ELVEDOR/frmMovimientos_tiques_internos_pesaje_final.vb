' Shows one initial weighing ticket and collects the data for its final weighing, returning only a
' cancelled/accepted flag to whoever opened it. The constructor fills the origin and destination
' type combos. Load then reads the ticket row from TIQUES_BASCULA_INICIAL using REGISTRO_CUIT and
' PARAMETRO_REGISTRO_ENTRADA, and presets the lot, supplier-stock and destination raw material
' fields. Focus and selection handlers keep names, descriptions, enabled states and the computed
' waste and net weights (TOTALIZA) in step with what the user types. cmdGrabar_Click runs the
' checks in order and, only if all pass, clears CANCELADO and closes; nothing is written to the
' database here, so the entered values stay in the controls.
Imports System.Data.SqlClient

Imports TelvoRo
Imports TelvoRo.mDB
Imports TelvoRo.mTiposGeneral
Imports TelvoRo.Module2
Imports Sylania_Mensajes_Pantalla_GT

Public Class frmMovimientos_tiques_internos_pesaje_final

    ''' <summary>
    ''' Starts True and is set False only at the end of cmdGrabar_Click, after every check passes;
    ''' closing the window any other way, including cmdCancelar, leaves it True.
    ''' </summary>
    Public CANCELADO As Boolean = True
    ''' <summary>
    ''' REGISTRO of the initial ticket to show. It must be set before the form is loaded, because
    ''' Load queries with it at once, and cmdGrabar_Click uses it again to fetch the raw material
    ''' code.
    ''' </summary>
    Public PARAMETRO_REGISTRO_ENTRADA As Integer

    ''' <summary>
    ''' Fills both type combos before Load runs. Each gets its own DataTable and BindingSource, and
    ''' the SQL builds the shown text from the number and the description, e.g. TIPO 3 shows as "3 -
    ''' " followed by its description.
    ''' </summary>
    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Using oDA As SqlDataAdapter = New SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION" & _
                                                         " FROM TIPOS_PROCEDENCIA_TIQUES_BASCULA", CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim oDT As DataTable = New DataTable
            oDA.Fill(oDT)
            Dim oBS As BindingSource = New BindingSource
            oBS.DataSource = oDT
            ' The query has no ORDER BY, so the BindingSource sorts the rows by the numeric TIPO
            ' in memory.
            oBS.Sort = "TIPO"
            txtTipo_procedencia.DisplayMember = "DESCRIPCION"
            txtTipo_procedencia.ValueMember = "TIPO"
            txtTipo_procedencia.DataSource = oBS
            ' Leaves the combo with no selection, so SelectedValue is Nothing until the user picks
            ' a type. The Grabar and search handlers test for that, and any SelectedIndexChanged
            ' raised while binding reaches handlers that return early on Nothing.
            txtTipo_procedencia.SelectedIndex = -1
        End Using

        Using oDA As SqlDataAdapter = New SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION" & _
                                                         " FROM TIPOS_DESTINO_TIQUE_BASCULA", CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim oDT As DataTable = New DataTable
            oDA.Fill(oDT)
            Dim oBS As BindingSource = New BindingSource
            oBS.DataSource = oDT
            oBS.Sort = "TIPO"
            txtTipo_destino.DisplayMember = "DESCRIPCION"
            txtTipo_destino.ValueMember = "TIPO"
            txtTipo_destino.DataSource = oBS
            txtTipo_destino.SelectedIndex = -1
        End Using
    End Sub

    ''' <summary>
    ''' Copies the initial ticket into the form. PARAMETRO_REGISTRO_ENTRADA must name an existing
    ''' row for the current REGISTRO_CUIT, since its fields are read straight after Read.
    ''' </summary>
    Private Sub frmMovimientos_tique_interno_salida_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Using con As SqlConnection = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            con.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT *" & _
                                                     " FROM TIQUES_BASCULA_INICIAL" & _
                                                     " WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                     " AND REGISTRO = @REGISTRO", con)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", Me.PARAMETRO_REGISTRO_ENTRADA)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()

                ' Zero-pads the numbers for display: REGISTRO 42 becomes "0000000042", and scale 3
                ' becomes "03".
                txtRegistro.Text = Format(dr("REGISTRO"), "0000000000")
                txtFecha_entrada.Text = Format(dr("FECHA"), "dd/MM/yyyy")
                txtNumero_bascula.Text = Format(dr("NUMERO_BASCULA"), "00")
                txtCodigo_materia_prima.Text = dr("CODIGO_MATERIA_PRIMA").ToString
                txtDescripcion_producto.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(dr("CODIGO_MATERIA_PRIMA").ToString, Nothing)
                ' The weight is shown with digit grouping and two decimals, e.g. 12345.6 as
                ' "12,345.60" under comma grouping. TOTALIZA and Grabar parse this text back with
                ' Decimal.Parse. The waste percentage starts at 0.00, so TOTALIZA always has a
                ' number to parse there.
                txtPeso_inicial.Text = Format(dr("PESO"), "###,###,##0.00")
                txtPorcentaje_desperdicio.Text = Format(0, "###,###,##0.00")

                Dim CODIGO_MATERIA_PRIMA As String = dr("CODIGO_MATERIA_PRIMA").ToString
                ' Lot-controlled items get an editable default lot made from today's year and
                ' two-digit month (yyyyMM). Other items get a blank, disabled lot. This matches
                ' the Grabar rule that a lot is required exactly when lot control applies.
                If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(CODIGO_MATERIA_PRIMA) = True Then
                    txtNumero_lote.Text = Format(Date.Today, "yyyyMM")
                    txtNumero_lote.Enabled = True
                Else
                    txtNumero_lote.Text = ""
                    txtNumero_lote.Enabled = False
                End If

                ' The supplier-stock fields are enabled only for items stocked per supplier;
                ' cmdMateriaPrimaPropia_Click later tests this Enabled flag instead of querying
                ' again.
                If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(CODIGO_MATERIA_PRIMA) Then
                    txtNumero_proveedor_stock.Enabled = True
                    cmdBuscarProveedorStock.Enabled = True
                Else
                    txtNumero_proveedor_stock.Enabled = False
                    cmdBuscarProveedorStock.Enabled = False
                End If

                txtNumero_remito.Text = dr("NUMERO_REMITO").ToString

                ' The destination raw material defaults to the incoming one, so the destination
                ' code check in Grabar passes unless the user changes or clears it.
                txtCodigo_materia_prima_destino.Text = dr("CODIGO_MATERIA_PRIMA").ToString
                txtDescripcion_materia_prima_destino.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(dr("CODIGO_MATERIA_PRIMA").ToString, Nothing)

                ' The reader is not in a Using block, so it is closed here explicitly before the
                ' connection is disposed.
                dr.Close()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Selects the whole text on entry so that typing replaces the value instead of adding to it;
    ''' the other GotFocus handlers do the same for their fields.
    ''' </summary>
    Private Sub txtPeso_salida_GotFocus(sender As Object, e As EventArgs) Handles txtPeso_final.GotFocus
        txtPeso_final.SelectAll()
    End Sub

    Private Sub txtPeso_salida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPeso_final.KeyPress
        ' Passes each keystroke to the shared KeyPressed filter in its decimal-number mode.
        KeyPressed(e, KeyPressedENUM.NUMEROS_CON_DECIMALES)
    End Sub

    ''' <summary>
    ''' Reformats and totals only when both the final weight and the percentage parse, because
    ''' TOTALIZA calls Decimal.Parse on both and would raise on bad text. A bad value leaves the
    ''' text and the totals as they were.
    ''' </summary>
    Private Sub txtPeso_salida_LostFocus(sender As Object, e As EventArgs) Handles txtPeso_final.LostFocus
        Dim PESO_FINAL, PORCENTAJE As Decimal
        If Decimal.TryParse(txtPeso_final.Text, PESO_FINAL) AndAlso _
         Decimal.TryParse(txtPorcentaje_desperdicio.Text, PORCENTAJE) Then
            txtPeso_final.Text = Format(PESO_FINAL, "###,###,##0.00")
            TOTALIZA()
        End If
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: weight, lot, net weight, origin, destination, destination raw
    ''' material. The first failure shows a message, focuses its field and exits, so the user fixes
    ''' one problem per click.
    ''' </summary>
    Private Sub cmdGrabar_Click(sender As Object, e As EventArgs) Handles cmdGrabar.Click
        Dim PESO_FINAL As Decimal
        If Not Decimal.TryParse(txtPeso_final.Text, PESO_FINAL) Then
            oMessageBox.MostrarError("Peso inválido.", "MOVIMIENTOS > TIQUES DE BASCULA" & vbCrLf & _
                                     "COMANDO: Grabar.", "", Nothing)
            txtPeso_final.Focus()
            Exit Sub
        End If

        ' The raw material code is read again from the database by PARAMETRO_REGISTRO_ENTRADA
        ' instead of from txtCodigo_materia_prima.
        Dim CODIGO_MATERIA_PRIMA As String = oTIQUES_BASCULA_INICIAL.SELECT_CODIGO_MATERIA_PRIMA(PARAMETRO_REGISTRO_ENTRADA)
        ' A lot must be given when the item has lot control, and must be blank when it does not;
        ' the second check also covers text typed while the field was enabled.
        If txtNumero_lote.Text = "" AndAlso oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(CODIGO_MATERIA_PRIMA) Then
            oMessageBox.MostrarError("Indique el número de lote.", "MOVIMIENTOS > TIQUES DE BASCULA > TIQUE INTERNO - PESAJE FINAL > Grabar", "", Nothing)
            txtNumero_lote.Focus()
            Exit Sub
        End If
        If txtNumero_lote.Text <> "" AndAlso Not oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(CODIGO_MATERIA_PRIMA) Then
            oMessageBox.MostrarError("No se debe indicar el número de lote.", "MOVIMIENTOS > TIQUES DE BASCULA > TIQUE INTERNO - PESAJE FINAL > Grabar", "", Nothing)
            txtNumero_lote.Focus()
            Exit Sub
        End If

        ' Stops only when the initial and final weights are equal, e.g. 1,000.00 and 1,000.00. A
        ' final weight above or below the initial one passes, and TOTALIZA takes the larger minus
        ' the smaller in either case.
        If (Decimal.Parse(txtPeso_inicial.Text) - PESO_FINAL) = 0 Then
            oMessageBox.MostrarError("Peso neto negativo.", "MOVIMIENTOS > TIQUES DE BASCULA > TIQUE INTERNO - PESAJE FINAL", "Corrija el peso de salida y/o de entrada.", Nothing)
            txtPeso_final.Focus()
            Exit Sub
        End If

        If txtTipo_procedencia.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Tipo de procedencia inválido.", "", "", Nothing)
            txtTipo_procedencia.Focus()
            Exit Sub
        End If
        Dim NUMERO_PROCEDENCIA As Integer
        ' The combo value is cast to Byte to compare with the enum. Every type other than
        ' OTRAS_PROCEDENCIAS needs a whole number in txtNumero_procedencia. For
        ' OTRAS_PROCEDENCIAS, Integer.MinValue is stored in place of a number.
        If CType(txtTipo_procedencia.SelectedValue, Byte) <> TiposProcedenciaTiqueBasculaENUM.OTRAS_PROCEDENCIAS Then
            If Not Integer.TryParse(txtNumero_procedencia.Text, NUMERO_PROCEDENCIA) Then
                oMessageBox.MostrarError("Número de procedencia inválido.", "MOVIMIENTOS > TIQUE INTERNO - PESAJE FINAL > Grabar", "", Nothing)
                txtNumero_procedencia.Focus()
                Exit Sub
            End If
        Else
            NUMERO_PROCEDENCIA = Integer.MinValue
        End If

        ' Only PROVEEDOR and ALMACEN are checked against their tables; any other type passes with
        ' whatever number parsed.
        Select Case CType(txtTipo_procedencia.SelectedValue, Byte)
            Case TiposProcedenciaTiqueBasculaENUM.PROVEEDOR
                If Not oTABLA_PROVEEDORES.EXISTE(NUMERO_PROCEDENCIA) Then
                    oMessageBox.MostrarError("Número de proveedor inexistente.", "MOVIMIENTOS > TIQUE INTERNO - PESAJE FINAL > Grabar", "", Nothing)
                    txtNumero_procedencia.Focus()
                    Exit Sub
                End If

            Case TiposProcedenciaTiqueBasculaENUM.ALMACEN
                ' The range test runs first and OrElse stops there, so a number such as 40000
                ' shows the not-found message instead of overflowing in CShort.
                If NUMERO_PROCEDENCIA < Short.MinValue OrElse NUMERO_PROCEDENCIA > Short.MaxValue OrElse _
                 Not oTABLA_ALMACENES.EXISTE(CShort(NUMERO_PROCEDENCIA)) Then
                    oMessageBox.MostrarError("Número de almacén inexistente.", "MOVIMIENTOS > TIQUE INTERNO - PESAJE FINAL > Grabar", "", Nothing)
                    txtNumero_procedencia.Focus()
                    Exit Sub
                End If

        End Select

        If txtTipo_destino.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Tipo destino inválido.", "", "", Nothing)
            txtTipo_destino.Focus()
            Exit Sub
        End If
        Dim NUMERO_DESTINO As Integer
        ' Same rule as for the origin: every destination type except OTRO_DESTINO needs a parsed
        ' number, and OTRO_DESTINO gets Integer.MinValue.
        If CType(txtTipo_destino.SelectedValue, Byte) <> TiposDestinoTiqueBasculaENUM.OTRO_DESTINO Then
            If Not Integer.TryParse(txtNumero_destino.Text, NUMERO_DESTINO) Then
                oMessageBox.MostrarError("Número de destino inválido.", "MOVIMIENTOS > TIQUE INTERNO - PESAJE FINAL > Grabar", "", Nothing)
                txtNumero_destino.Focus()
                Exit Sub
            End If
        Else
            NUMERO_DESTINO = Integer.MinValue
        End If

        ' Only CLIENTE and ALMACEN are checked for existence, with the same Short range guard
        ' before CShort as for the origin.
        Select Case CType(txtTipo_destino.SelectedValue, Byte)
            Case TiposDestinoTiqueBasculaENUM.CLIENTE
                If Not oTABLA_CLIENTES.EXISTE(NUMERO_DESTINO) Then
                    oMessageBox.MostrarError("Número de cliente inexistente.", "MOVIMIENTOS > TIQUE INTERNO - PESAJE FINAL > Grabar", "", Nothing)
                    txtNumero_destino.Focus()
                    Exit Sub
                End If

            Case TiposDestinoTiqueBasculaENUM.ALMACEN
                If NUMERO_DESTINO < Short.MinValue OrElse NUMERO_DESTINO > Short.MaxValue OrElse _
                 Not oTABLA_ALMACENES.EXISTE(CShort(NUMERO_DESTINO)) Then
                    oMessageBox.MostrarError("Número de almacén inexistente.", "MOVIMIENTOS > TIQUE INTERNO - PESAJE FINAL > Grabar", "", Nothing)
                    txtNumero_destino.Focus()
                    Exit Sub
                End If

            Case TiposDestinoTiqueBasculaENUM.OTRO_DESTINO
                NUMERO_DESTINO = Integer.MinValue
        End Select

        ' The destination raw material is checked for every destination type, even CLIENTE and
        ' OTRO_DESTINO, where the field is disabled. It normally still holds the code that Load
        ' copied in.
        If txtCodigo_materia_prima_destino.Text = "" Then
            oMessageBox.MostrarError("Falta el código de materia prima de destino.", "TIQUE INTERNO - PESAJE FINAL", "", Nothing)
            txtCodigo_materia_prima_destino.Focus()
            Exit Sub
        End If
        If Not oTABLA_ITEMS_VENTA.EXISTE(txtCodigo_materia_prima_destino.Text) Then
            oMessageBox.MostrarError("Código de materia prima de destino inexistente.", "TIQUE INTERNO - PESAJE FINAL", "", Nothing)
            txtCodigo_materia_prima_destino.Focus()
            Exit Sub
        End If

        ' This is the only place CANCELADO becomes False. The validated values stay in the
        ' controls after Close.
        Me.CANCELADO = False
        Me.Close()

    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Me.CANCELADO = True
        Me.Close()
    End Sub

    Private Sub txtNumero_remito_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_remito.GotFocus
        txtNumero_remito.SelectAll()
    End Sub

    Private Sub txtNumero_remito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_remito.KeyPress
        ' The delivery note, notes, lot and destination code fields use the KeyPressed letters
        ' mode; the number fields use NUMEROS.
        KeyPressed(e, KeyPressedENUM.LETRAS)
    End Sub

    Private Sub txtObservaciones_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObservaciones.KeyPress
        KeyPressed(e, KeyPressedENUM.LETRAS)
    End Sub

    Private Sub txtPorcentaje_desperdicio_GotFocus(sender As Object, e As EventArgs) Handles txtPorcentaje_desperdicio.GotFocus
        txtPorcentaje_desperdicio.SelectAll()
    End Sub

    Private Sub txtPorcentaje_desperdicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPorcentaje_desperdicio.KeyPress
        KeyPressed(e, KeyPressedENUM.NUMEROS_CON_DECIMALES)
    End Sub

    Private Sub txtPorcentaje_desperdicio_LostFocus(sender As Object, e As EventArgs) Handles txtPorcentaje_desperdicio.LostFocus
        Dim PESO_FINAL, PORCENTAJE As Decimal
        If Decimal.TryParse(txtPorcentaje_desperdicio.Text, PORCENTAJE) AndAlso _
         Decimal.TryParse(txtPeso_final.Text, PESO_FINAL) Then
            txtPorcentaje_desperdicio.Text = Format(PORCENTAJE, "###,###,##0.00")
            TOTALIZA()
        End If
    End Sub

    ''' <summary>
    ''' Computes the waste and net weight from the three texts, so all three must parse. Waste is
    ''' |initial − final| × percentage / 100, passed to Redondeo with 0. Example: initial 10,000,
    ''' final 2,500 and 2% give 7,500 × 2 / 100 = 150 of waste, and a net of 7,500 − 150 = 7,350.
    ''' </summary>
    Private Sub TOTALIZA()
        Dim PESO_INICIAL As Decimal = Decimal.Parse(txtPeso_inicial.Text)
        Dim PESO_FINAL As Decimal = Decimal.Parse(txtPeso_final.Text)
        Dim PORCENTAJE_DESPERDICIOS As Decimal = Decimal.Parse(txtPorcentaje_desperdicio.Text)
        Dim PESO_DESPERDICIOS As Decimal = Redondeo(Math.Abs(PESO_INICIAL - PESO_FINAL) * PORCENTAJE_DESPERDICIOS / 100, 0)
        txtPeso_desperdicio.Text = Format(PESO_DESPERDICIOS, "###,###,##0.00")

        ' The net weight is always the larger weight minus the smaller minus the waste, whichever
        ' of the two weighings was heavier.
        If PESO_FINAL > PESO_INICIAL Then
            txtPeso_neto.Text = Format(PESO_FINAL - PESO_INICIAL - PESO_DESPERDICIOS, "###,###,##0.00")
        Else
            txtPeso_neto.Text = Format(PESO_INICIAL - PESO_FINAL - PESO_DESPERDICIOS, "###,###,##0.00")
        End If
    End Sub

    Private Sub txtNumero_lote_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_lote.GotFocus
        txtNumero_lote.SelectAll()
    End Sub

    Private Sub txtNumero_lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_lote.KeyPress
        KeyPressed(e, KeyPressedENUM.LETRAS)
    End Sub

    ''' <summary>
    ''' Opens the supplier or warehouse picker that matches the origin type; a NUMERO of 0 means
    ''' nothing was chosen. Other types fall through to the final focus step without filling
    ''' anything.
    ''' </summary>
    Private Sub cmdBuscar_procedencia_Click(sender As Object, e As EventArgs) Handles cmdBuscar_procedencia.Click
        If txtTipo_procedencia.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Seleccione la procedencia.", "MOVIMIENTOS > TIQUE INTERNO - PESAJE FINAL > TIQUE INTERNO - PESAJE FINAL", "", Nothing)
            txtTipo_procedencia.Focus()
            Exit Sub
        End If

        Select Case CType(txtTipo_procedencia.SelectedValue, Byte)
            Case TiposProcedenciaTiqueBasculaENUM.PROVEEDOR
                oBuscar_proveedor.Buscar()
                If oBuscar_proveedor.NUMERO = 0 Then
                    txtNumero_procedencia.Focus()
                    Exit Sub
                End If
                txtNumero_procedencia.Text = oBuscar_proveedor.NUMERO.ToString
                txtNombre_procedencia.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(oBuscar_proveedor.NUMERO)

            Case TiposProcedenciaTiqueBasculaENUM.ALMACEN
                oBuscar_almacen.Buscar(0)
                If oBuscar_almacen.NUMERO = 0 Then
                    txtNumero_procedencia.Focus()
                    Exit Sub
                End If
                txtNumero_procedencia.Text = oBuscar_almacen.NUMERO.ToString
                txtNombre_procedencia.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(oBuscar_almacen.NUMERO)

        End Select

        ' Focusing the number box and sending TAB moves focus out of it, so
        ' txtNumero_procedencia_LostFocus runs. That handler looks the name up again and applies
        ' the supplier-stock and lot defaults.
        txtNumero_procedencia.Focus()
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Mirrors the origin search for the destination. The ALMACEN branch tests the value returned
    ''' by Buscar(0), then reads NUMERO for the text.
    ''' </summary>
    Private Sub cmdBuscar_destino_Click(sender As Object, e As EventArgs) Handles cmdBuscarDestino.Click
        If txtTipo_destino.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Seleccione la destino.", "MOVIMIENTOS > TIQUE INTERNO - PESAJE FINAL > TIQUE INTERNO - PESAJE FINAL", "", Nothing)
            txtTipo_destino.Focus()
            Exit Sub
        End If

        Select Case CType(txtTipo_destino.SelectedValue, Byte)
            Case TiposDestinoTiqueBasculaENUM.CLIENTE
                oBuscar_cliente.Buscar()
                If oBuscar_cliente.NUMERO = 0 Then
                    txtNumero_destino.Focus()
                    Exit Sub
                End If
                txtNumero_destino.Text = oBuscar_cliente.NUMERO.ToString
                txtNombre_destino.Text = oTABLA_CLIENTES.SELECT_NOMBRE(oBuscar_cliente.NUMERO)

            Case TiposDestinoTiqueBasculaENUM.ALMACEN
                If oBuscar_almacen.Buscar(0) = 0 Then
                    txtNumero_destino.Focus()
                    Exit Sub
                End If
                txtNumero_destino.Text = oBuscar_almacen.NUMERO.ToString
                txtNombre_destino.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(oBuscar_almacen.NUMERO)

        End Select

        txtNumero_destino.Focus()
        ' The TAB again runs the destination LostFocus handler, which refreshes txtNombre_destino
        ' from the number just written.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtNumero_procedencia_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_procedencia.GotFocus
        txtNumero_procedencia.SelectAll()
    End Sub

    Private Sub txtNumero_procedencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_procedencia.KeyPress
        KeyPressed(e, KeyPressedENUM.NUMEROS)
    End Sub

    ''' <summary>
    ''' Clears the name first, so a number that does not parse, or a missing type, leaves the name
    ''' blank.
    ''' </summary>
    Private Sub txtNumero_procedencia_LostFocus(sender As Object, e As EventArgs) Handles txtNumero_procedencia.LostFocus
        txtNombre_procedencia.Text = ""
        Dim NUMERO As Integer
        If txtTipo_procedencia.SelectedValue Is Nothing OrElse _
         Not Integer.TryParse(txtNumero_procedencia.Text, NUMERO) Then
            Exit Sub
        End If

        Select Case CType(txtTipo_procedencia.SelectedValue, Byte)
            Case TiposProcedenciaTiqueBasculaENUM.PROVEEDOR
                If oTABLA_PROVEEDORES.EXISTE(NUMERO) Then
                    txtNombre_procedencia.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(NUMERO)
                Else
                    txtNombre_procedencia.Text = ""
                End If

            Case TiposProcedenciaTiqueBasculaENUM.ALMACEN
                ' Numbers at or above Short.MaxValue leave before CShort can overflow; the name
                ' stays blank and the supplier defaults below are skipped.
                If NUMERO >= Short.MaxValue Then
                    Exit Sub
                End If
                If oTABLA_ALMACENES.EXISTE(CShort(NUMERO)) Then
                    txtNombre_procedencia.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(CShort(NUMERO))
                Else
                    txtNombre_procedencia.Text = ""
                End If

        End Select

        ' For a supplier origin, copies the origin number into the supplier-stock field when the
        ' item is stocked per supplier. It then resets a lot-controlled item's lot to the entry
        ' date's year and month, replacing Load's default of the current month. Both happen even
        ' if the supplier was not found.
        If CType(txtTipo_procedencia.SelectedValue, Byte) = TiposProcedenciaTiqueBasculaENUM.PROVEEDOR Then
            If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(txtCodigo_materia_prima.Text) Then
                txtNumero_proveedor_stock.Text = txtNumero_procedencia.Text
            End If
            If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(txtCodigo_materia_prima.Text) Then
                ' Parses the dd/MM/yyyy text that Load wrote, then formats it as yyyyMM.
                txtNumero_lote.Text = Format(Date.Parse(txtFecha_entrada.Text), "yyyyMM")
            End If
        End If

    End Sub

    Private Sub txtNumero_destino_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_destino.GotFocus
        txtNumero_destino.SelectAll()
    End Sub

    Private Sub txtNumero_destino_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_destino.KeyPress
        KeyPressed(e, KeyPressedENUM.NUMEROS)
    End Sub

    ''' <summary>
    ''' Same lookup as for the origin, using the client or warehouse table. It has no supplier-stock
    ''' or lot side effects.
    ''' </summary>
    Private Sub txtNumero_destino_LostFocus(sender As Object, e As EventArgs) Handles txtNumero_destino.LostFocus
        txtNombre_destino.Text = ""
        Dim NUMERO As Integer
        If txtTipo_destino.SelectedValue Is Nothing OrElse _
         Not Integer.TryParse(txtNumero_destino.Text, NUMERO) Then
            Exit Sub
        End If

        Select Case CType(txtTipo_destino.SelectedValue, Byte)
            Case TiposDestinoTiqueBasculaENUM.CLIENTE
                If oTABLA_CLIENTES.EXISTE(NUMERO) Then
                    txtNombre_destino.Text = oTABLA_CLIENTES.SELECT_NOMBRE(NUMERO)
                Else
                    txtNombre_destino.Text = ""
                End If

            Case TiposDestinoTiqueBasculaENUM.ALMACEN
                If NUMERO >= Short.MaxValue Then
                    Exit Sub
                End If
                If oTABLA_ALMACENES.EXISTE(CShort(NUMERO)) Then
                    txtNombre_destino.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(CShort(NUMERO))
                Else
                    txtNombre_destino.Text = ""
                End If

        End Select
    End Sub

    Private Sub txtTipo_destino_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipo_destino.KeyPress
        ' The type combos use the KeyPressed selection mode.
        KeyPressed(e, KeyPressedENUM.SELECCION)
    End Sub
    Private Sub txtTipo_procedencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipo_procedencia.KeyPress
        KeyPressed(e, KeyPressedENUM.SELECCION)
    End Sub

    ''' <summary>
    ''' Enables the controls for the chosen destination. ALMACEN enables the number and the
    ''' destination raw material, CLIENTE enables only the number, and OTRO_DESTINO disables both.
    ''' Other values leave the controls as they were. Disabling does not clear the text, so earlier
    ''' values stay in place.
    ''' </summary>
    Private Sub txtTipo_destino_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipo_destino.SelectedIndexChanged
        If txtTipo_destino.SelectedValue Is Nothing Then
            Exit Sub
        End If
        If CType(txtTipo_destino.SelectedValue, Byte) = TiposDestinoTiqueBasculaENUM.ALMACEN Then
            txtNumero_destino.Enabled = True
            cmdBuscarDestino.Enabled = True
            txtCodigo_materia_prima_destino.Enabled = True
            cmdBuscarCodigoDestino.Enabled = True
        ElseIf CType(txtTipo_destino.SelectedValue, Byte) = TiposDestinoTiqueBasculaENUM.OTRO_DESTINO Then
            txtNumero_destino.Enabled = False
            cmdBuscarDestino.Enabled = False
            txtCodigo_materia_prima_destino.Enabled = False
            cmdBuscarCodigoDestino.Enabled = False
        ElseIf CType(txtTipo_destino.SelectedValue, Byte) = TiposDestinoTiqueBasculaENUM.CLIENTE Then
            txtNumero_destino.Enabled = True
            cmdBuscarDestino.Enabled = True
            txtCodigo_materia_prima_destino.Enabled = False
            cmdBuscarCodigoDestino.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' OTRAS_PROCEDENCIAS disables and clears the number and name, which Grabar does not need for
    ''' that type. Every other type enables them again.
    ''' </summary>
    Private Sub txtTipo_procedencia_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtTipo_procedencia.SelectedIndexChanged
        If txtTipo_procedencia.SelectedValue Is Nothing Then
            Exit Sub
        End If
        If CType(txtTipo_procedencia.SelectedValue, Byte) = TiposProcedenciaTiqueBasculaENUM.OTRAS_PROCEDENCIAS Then
            txtNumero_procedencia.Enabled = False
            cmdBuscar_procedencia.Enabled = False
            txtNumero_procedencia.Text = ""
            txtNombre_procedencia.Text = ""
        Else
            txtNumero_procedencia.Enabled = True
            cmdBuscar_procedencia.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the value returned by Buscar, where 0 means nothing was chosen. The TAB at the end runs
    ''' txtNumero_proveedor_stock_LostFocus, which confirms the name.
    ''' </summary>
    Private Sub cmdBuscarProveedorStock_Click(sender As Object, e As EventArgs) Handles cmdBuscarProveedorStock.Click
        Dim NUMERO_PROVEEDOR As Integer = oBuscar_proveedor.Buscar()
        If NUMERO_PROVEEDOR = 0 Then
            Exit Sub
        End If
        txtNumero_proveedor_stock.Text = NUMERO_PROVEEDOR.ToString
        txtNombre_proveedor_stock.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(NUMERO_PROVEEDOR)
        txtNumero_proveedor_stock.Focus()
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtNumero_proveedor_stock_GotFocus(sender As Object, e As EventArgs) Handles txtNumero_proveedor_stock.GotFocus
        txtNumero_proveedor_stock.SelectAll()
    End Sub

    Private Sub txtNumero_proveedor_stock_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_proveedor_stock.KeyPress
        KeyPressed(e, KeyPressedENUM.NUMEROS)
    End Sub

    ''' <summary>
    ''' The name is filled only when the text parses and the supplier exists; otherwise it is
    ''' blanked.
    ''' </summary>
    Private Sub txtNumero_proveedor_stock_LostFocus(sender As Object, e As EventArgs) Handles txtNumero_proveedor_stock.LostFocus
        Dim NUMERO As Integer
        If Not Integer.TryParse(txtNumero_proveedor_stock.Text, NUMERO) Then
            txtNombre_proveedor_stock.Text = ""
            Exit Sub
        End If
        If Not oTABLA_PROVEEDORES.EXISTE(NUMERO) Then
            txtNombre_proveedor_stock.Text = ""
            Exit Sub
        End If
        txtNombre_proveedor_stock.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(NUMERO)
    End Sub

    Private Sub txtCodigo_materia_prima_destino_GotFocus(sender As Object, e As EventArgs) Handles txtCodigo_materia_prima_destino.GotFocus
        txtCodigo_materia_prima_destino.SelectAll()
    End Sub

    Private Sub txtCodigo_materia_prima_destino_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo_materia_prima_destino.KeyPress
        KeyPressed(e, KeyPressedENUM.LETRAS)
    End Sub

    ''' <summary>
    ''' An empty CODIGO from the picker means nothing was chosen, and the current code stays as it
    ''' is.
    ''' </summary>
    Private Sub cmdBuscarCodigoDestino_Click(sender As Object, e As EventArgs) Handles cmdBuscarCodigoDestino.Click
        oBuscar_materia_prima.Buscar()
        If oBuscar_materia_prima.CODIGO = "" Then
            Exit Sub
        End If
        txtCodigo_materia_prima_destino.Text = oBuscar_materia_prima.CODIGO
        txtDescripcion_materia_prima_destino.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(oBuscar_materia_prima.CODIGO, Nothing)
    End Sub

    ''' <summary>
    ''' Refreshes the description from the typed code when the field is left.
    ''' </summary>
    Private Sub txtCodigo_materia_prima_destino_LostFocus(sender As Object, e As EventArgs) Handles txtCodigo_materia_prima_destino.LostFocus
        If Not oTABLA_ITEMS_VENTA.EXISTE(txtCodigo_materia_prima_destino.Text) Then
            txtDescripcion_materia_prima_destino.Text = ""
        End If
        txtDescripcion_materia_prima_destino.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(txtCodigo_materia_prima_destino.Text, Nothing)
    End Sub

    ''' <summary>
    ''' For own-production material, the supplier-stock number is left blank. This is allowed only
    ''' when Load enabled the supplier-stock field for this item. The TAB then runs the LostFocus
    ''' handler, which keeps the name blank because the empty text does not parse.
    ''' </summary>
    Private Sub cmdMateriaPrimaPropia_Click(sender As Object, e As EventArgs) Handles cmdMateriaPrimaPropia.Click
        If Not txtNumero_proveedor_stock.Enabled Then
            oMessageBox.MostrarError("No admite el control de stock por proveedor.", "MOVIMIENTOS > TIQUES INTERNOS > Materia prima propia", "", Nothing)
            Exit Sub
        End If
        txtNumero_proveedor_stock.Text = ""
        txtNombre_proveedor_stock.Text = ""
        oMessageBox.MostrarInformacion("Al ser materia prima de producción o cosecha propia se establece blanco en el número de proveedor.", "MOVIMIENTOS > TIQUES INTERNOS")
        txtNumero_proveedor_stock.Focus()
        SendKeys.Send("{TAB}")
    End Sub
End Class
