' Lets a user enter or edit one row of TIQUES_BASCULA_INTERNOS (ticket number, initial and final
' weights and times, driver, vehicle, origin, destination, lot and stock provider) in a modal
' dialog. The constructor binds the origin and destination type lists. When PARAMETRO_REGISTRO is
' not zero, Load reads that row for mDB.REGISTRO_CUIT into the controls. Field handlers select
' text on focus, filter keys through KeyPressed, reformat numbers on leaving, and fill names for
' typed or searched codes through the oTABLA_ tables and oBuscar_ searches. cmdGrabar_Click checks
' every field in a fixed order; on success it writes nothing itself, sets CANCELADO to False and
' closes.
Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT
Imports System.Data.SqlClient
Public Class frmMovimientos_tiques_internos_manual_grabar

    ''' <summary>
    ''' Starts True and is set to False only on the last line of cmdGrabar_Click, after every check
    ''' has passed. Any other way of closing the dialog leaves it True, so the opener can tell a
    ''' confirmed entry from an abandoned one.
    ''' </summary>
    Public CANCELADO As Boolean = True

    ''' <summary>
    ''' Must be set before the form loads, because the Load handler reads it. Zero means a new
    ''' ticket: nothing is loaded, and the duplicate check rejects any existing scale/ticket pair. A
    ''' non-zero value is the REGISTRO of the row being edited: Load fills the form from it, and the
    ''' duplicate check accepts that row's own number.
    ''' </summary>
    Public PARAMETRO_REGISTRO As Integer

    ''' <summary>
    ''' Fills both type lists before Load runs, so the SelectedValue assignments in Load find their
    ''' items already bound.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Each row shows as number and description. STR right-aligns TIPO in a padded field and
        ' LTRIM removes the leading spaces, so type 2 with description "X" is shown as "2 - X".
        ' ValueMember keeps the bare TIPO number for SelectedValue.
        Using cmdAux As New SqlClient.SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_PROCEDENCIA_TIQUES_BASCULA", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim dtTabla As New DataTable
            cmdAux.Fill(dtTabla)
            Dim bsTabla As New BindingSource
            bsTabla.DataSource = dtTabla
            ' The query has no ORDER BY, so the BindingSource sorts the rows by TIPO and the list
            ' follows the type number.
            bsTabla.Sort = "TIPO"
            txtTipo_procedencia.DisplayMember = "DESCRIPCION"
            txtTipo_procedencia.ValueMember = "TIPO"
            txtTipo_procedencia.DataSource = bsTabla
            ' Binding a DataSource selects the first item automatically, so the index is reset to
            ' -1. A new ticket therefore starts with no type, and cmdGrabar_Click rejects it until
            ' the user picks one.
            txtTipo_procedencia.SelectedIndex = -1
        End Using

        ' Same binding as the origin list, applied to the destination types. Setting SelectedIndex
        ' to -1 here also raises txtTipo_destino_SelectedIndexChanged with Nothing, and that
        ' handler returns early.
        Using cmdAux As New SqlClient.SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_DESTINO_TIQUE_BASCULA", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim dtTabla As New DataTable
            cmdAux.Fill(dtTabla)
            Dim bsTabla As New BindingSource
            bsTabla.DataSource = dtTabla
            bsTabla.Sort = "TIPO"
            txtTipo_destino.DisplayMember = "DESCRIPCION"
            txtTipo_destino.ValueMember = "TIPO"
            txtTipo_destino.DataSource = bsTabla
            txtTipo_destino.SelectedIndex = -1
        End Using

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' Runs once when the form is first shown. In edit mode it copies every column of the stored
    ''' ticket into its control, in the same display formats that the LostFocus handlers use.
    ''' </summary>
    Private Sub frmMovimientos_tiques_neto_modificar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If PARAMETRO_REGISTRO <> 0 Then
            Using cnxAux As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnxAux.Open()

                ' *** cargando datos en esta pantalla
                Dim sSelectDetalle As String = "SELECT * FROM TIQUES_BASCULA_INTERNOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
                ' The row is keyed by both the current REGISTRO_CUIT and PARAMETRO_REGISTRO, and
                ' the values are passed as parameters. Only the first row returned is read.
                Using cmdSelectDetalle As New SqlClient.SqlCommand(sSelectDetalle, cnxAux)
                    cmdSelectDetalle.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmdSelectDetalle.Parameters.AddWithValue("@REGISTRO", PARAMETRO_REGISTRO)
                    Dim dtrDatos As SqlClient.SqlDataReader
                    dtrDatos = cmdSelectDetalle.ExecuteReader
                    dtrDatos.Read()
                    ' "00" and "00000000" pad with zeros: scale 3 is shown as "03" and ticket 1234
                    ' as "00001234". Int16.TryParse and Integer.TryParse in cmdGrabar_Click read
                    ' these padded forms back as 3 and 1234.
                    txtFecha.Text = Format(dtrDatos.Item("FECHA"), "dd/MM/yyyy")
                    txtNumero_bascula.Text = Format(dtrDatos.Item("NUMERO_BASCULA"), "00")
                    txtNumero_tique.Text = Format(dtrDatos.Item("NUMERO_TIQUE"), "00000000")

                    txtCodigo.Text = dtrDatos.Item("CODIGO_MATERIA_PRIMA").ToString
                    txtDescripcion.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(dtrDatos.Item("CODIGO_MATERIA_PRIMA").ToString, Nothing)

                    ' "###,###,##0.00" uses the current culture's separators, so 12345.5 becomes
                    ' "12,345.50" under a comma-grouping culture. Decimal.TryParse accepts
                    ' thousands separators, so cmdGrabar_Click parses the formatted text back to
                    ' the same value.
                    txtPeso_inicial.Text = Format(dtrDatos.Item("PESO_INICIAL"), "###,###,##0.00")
                    txtFecha_incial.Text = Format(dtrDatos.Item("FECHA_INICIAL"), "dd/MM/yyyy HH:mm")

                    txtPeso_final.Text = Format(dtrDatos.Item("PESO_FINAL"), "###,###,##0.00")
                    txtPorcentaje_desperdicio.Text = Format(dtrDatos.Item("PORCENTAJE_DESPERDICIO"), "###,###,##0.00")
                    txtFecha_final.Text = Format(dtrDatos.Item("FECHA_FINAL"), "dd/MM/yyyy HH:mm")

                    txtPeso_neto.Text = Format(dtrDatos.Item("PESO_NETO"), "###,###,##0.00")
                    txtConductor.Text = dtrDatos.Item("CONDUCTOR").ToString
                    txtDominio.Text = dtrDatos.Item("DOMINIO").ToString
                    txtDominio_acoplado.Text = dtrDatos.Item("DOMINIO_ACOPLADO").ToString
                    txtNumero_remito.Text = dtrDatos.Item("NUMERO_REMITO").ToString
                    txtObservaciones.Text = dtrDatos.Item("OBSERVACIONES").ToString

                    ' These assignments need the lists bound by the constructor. They also raise
                    ' the destination list's SelectedIndexChanged, which enables or disables the
                    ' destination controls to match the stored type.
                    txtTipo_procedencia.SelectedValue = dtrDatos.Item("TIPO_PROCEDENCIA")
                    txtNumero_procedencia.Text = dtrDatos.Item("NUMERO_PROCEDENCIA").ToString
                    txtNombre_procedencia.Text = dtrDatos.Item("NOMBRE_PROCEDENCIA").ToString

                    txtTipo_destino.SelectedValue = dtrDatos.Item("TIPO_DESTINO")
                    txtNumero_destino.Text = dtrDatos.Item("NUMERO_DESTINO").ToString
                    txtNombre_destino.Text = dtrDatos.Item("NOMBRE_DESTINO").ToString

                    txtCodigo_materia_prima_destino.Text = dtrDatos.Item("CODIGO_MATERIA_PRIMA_DESTINO").ToString
                    ' The description lookup runs only when a destination code is stored; an empty
                    ' code just clears the description.
                    If dtrDatos.Item("CODIGO_MATERIA_PRIMA_DESTINO").ToString <> "" Then
                        txtDescripcion_materia_prima_destino.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(dtrDatos.Item("CODIGO_MATERIA_PRIMA_DESTINO").ToString, Nothing)
                    Else
                        txtDescripcion_materia_prima_destino.Text = ""
                    End If

                    txtNumero_lote.Text = dtrDatos.Item("NUMERO_LOTE").ToString
                    txtNumero_proveedor_stock.Text = dtrDatos.Item("NUMERO_PROVEEDOR").ToString
                    ' The stock-by-provider flag of the loaded product decides whether the
                    ' provider field and its search button can be used. This is the same rule
                    ' txtCodigo_LostFocus applies when the product code is edited.
                    If Not oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(txtCodigo.Text) Then
                        txtNumero_proveedor_stock.Enabled = False
                        cmdBuscarProveedorStock.Enabled = False
                    Else
                        txtNumero_proveedor_stock.Enabled = True
                        cmdBuscarProveedorStock.Enabled = True
                        ' A null NUMERO_PROVEEDOR keeps the text from the line above, which is
                        ' empty for DBNull. A stored 0 is shown as a blank number with "PROPIO" as
                        ' the name. Any other number gets its name from oTABLA_PROVEEDORES.
                        If dtrDatos.Item("NUMERO_PROVEEDOR") IsNot DBNull.Value Then
                            If CInt(dtrDatos.Item("NUMERO_PROVEEDOR")) <> 0 Then
                                txtNumero_proveedor_stock.Text = dtrDatos.Item("NUMERO_PROVEEDOR").ToString
                                txtNombre_proveedor_stock.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(CInt(dtrDatos.Item("NUMERO_PROVEEDOR")))
                            Else
                                txtNumero_proveedor_stock.Text = ""
                                txtNombre_proveedor_stock.Text = "PROPIO"
                            End If
                        End If
                    End If

                    dtrDatos.Close()
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Every GotFocus handler in this form selects the whole text, so typing replaces the value
    ''' instead of appending to it.
    ''' </summary>
    Private Sub txtConductor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConductor.GotFocus
        txtConductor.SelectAll()
    End Sub


    ''' <summary>
    ''' All KeyPress handlers pass the key event to KeyPressed with a mode number. Across the file,
    ''' weight and percentage fields pass 1; the date, ticket, scale and stock-provider fields pass
    ''' 2; free-text fields pass 3; codes, origin/destination numbers and the two type lists pass 0.
    ''' </summary>
    Private Sub txtConductor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConductor.KeyPress
        KeyPressed(e, 3)
    End Sub


    Private Sub txtDominio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDominio.GotFocus
        txtDominio.SelectAll()
    End Sub

    Private Sub txtDominio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio.KeyPress
        KeyPressed(e, 3)
    End Sub


    Private Sub txtDominio_acoplado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDominio_acoplado.GotFocus
        txtDominio_acoplado.SelectAll()
    End Sub

    Private Sub txtDominio_acoplado_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio_acoplado.KeyPress
        KeyPressed(e, 3)
    End Sub

    Private Sub txtFecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.GotFocus
        txtFecha.SelectAll()
    End Sub

    Private Sub txtFecha_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha.KeyPress
        KeyPressed(e, 2)
    End Sub

    Private Sub txtFecha_entrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_incial.GotFocus
        txtFecha_incial.SelectAll()
    End Sub

    Private Sub txtFecha_entrada_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_incial.KeyPress
        KeyPressed(e, 2)
    End Sub

    Private Sub txtFecha_salida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_final.GotFocus
        txtFecha_final.SelectAll()
    End Sub

    Private Sub txtFecha_salida_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_final.KeyPress
        KeyPressed(e, 2)
    End Sub

    Private Sub txtNumero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_tique.GotFocus
        txtNumero_tique.SelectAll()
    End Sub

    Private Sub txtNumero_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_tique.KeyPress
        KeyPressed(e, 2)
    End Sub


    Private Sub txtObservaciones_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtObservaciones.KeyPress
        KeyPressed(e, 3)
    End Sub

    Private Sub txtPeso_entrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_inicial.GotFocus
        txtPeso_inicial.SelectAll()
    End Sub


    Private Sub txtPeso_entrada_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeso_inicial.KeyPress
        KeyPressed(e, 1)
    End Sub

    Private Sub txtPeso_neto2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_neto.GotFocus
        txtPeso_neto.SelectAll()
    End Sub


    Private Sub txtPeso_neto2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeso_neto.KeyPress
        KeyPressed(e, 1)
    End Sub

    Private Sub txtPeso_salida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_final.GotFocus
        txtPeso_final.SelectAll()
    End Sub

    Private Sub txtPeso_salida_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeso_final.KeyPress
        KeyPressed(e, 1)
    End Sub


    Private Sub txtCodigo_materia_prima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        KeyPressed(e, 0)
    End Sub

    ''' <summary>
    ''' Checks run top to bottom, and the first failure shows a message, moves focus to the
    ''' offending control and exits. The order is: date, scale, ticket, product, driver, first-tab
    ''' weight and time, second-tab weight, waste %, time and net, duplicate ticket, lot, origin,
    ''' destination, stock provider, destination product. Parsing uses the current culture.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        Dim fFecha As DateTime
        If Not (DateTime.TryParse(txtFecha.Text, fFecha)) Then
            oMessageBox.MostrarError("Fecha inválida.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtFecha.Focus()
            Exit Sub
        End If

        ' The scale number must fit an Int16, so a value such as 40000 is reported as an invalid
        ' scale number.
        Dim Numero_bascula As Int16
        If Not (Int16.TryParse(txtNumero_bascula.Text, Numero_bascula)) Then
            oMessageBox.MostrarError("Número de báscula inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtNumero_bascula.Focus()
            Exit Sub
        End If
        Dim Numero_tique As Integer
        If Not (Integer.TryParse(txtNumero_tique.Text, Numero_tique)) Then
            oMessageBox.MostrarError("Número de tique inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtNumero_tique.Focus()
            Exit Sub
        End If

        ' An empty code is reported before oTABLA_ITEMS_VENTA.EXISTE is called, so the user sees
        ' "missing" rather than "does not exist".
        If txtCodigo.Text = "" Then
            oMessageBox.MostrarError("Falta el código de producto.", "MOVIMIENTOS > TIQUES DE BASCULA", "", Nothing)
            txtCodigo.Focus()
            Exit Sub
        End If
        If Not (oTABLA_ITEMS_VENTA.EXISTE(txtCodigo.Text)) Then
            oMessageBox.MostrarError("Código de producto inexistente.", "MOVIMIENTOS > TIQUES DE BASCULA", "", Nothing)
            txtCodigo.Focus()
            Exit Sub
        End If
        If txtConductor.Text.Trim = "" Then
            ' The tab is switched before the message and the Focus call.
            ' TabControl1_SelectedIndexChanged focuses that tab's default field, and the later
            ' txtConductor.Focus then wins. If the tab is already selected, the event does not
            ' fire.
            TabControl1.SelectedIndex = 0
            oMessageBox.MostrarError("Identifique el conductor.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtConductor.Focus()
            Exit Sub
        End If

        Dim Peso_inicial As Decimal
        If Not (Decimal.TryParse(txtPeso_inicial.Text, Peso_inicial)) Then
            TabControl1.SelectedIndex = 0
            oMessageBox.MostrarError("Peso inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtPeso_inicial.Focus()
            Exit Sub
        End If
        Dim Fecha_Inicial As DateTime
        If Not (DateTime.TryParse(txtFecha_incial.Text, Fecha_Inicial)) Then
            TabControl1.SelectedIndex = 0
            oMessageBox.MostrarError("Fecha y hora inválida.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtFecha_incial.Focus()
            Exit Sub
        End If

        ' Fields on the second tab switch to index 1 before focusing, for the same reason as the
        ' first-tab checks.
        Dim Peso_inicial_final As Decimal
        If Not (Decimal.TryParse(txtPeso_final.Text, Peso_inicial_final)) Then
            TabControl1.SelectedIndex = 1
            oMessageBox.MostrarError("Peso inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtPeso_final.Focus()
            Exit Sub
        End If
        Dim porcentajeDesperdicio As Decimal
        If Not (Decimal.TryParse(txtPorcentaje_desperdicio.Text, porcentajeDesperdicio)) Then
            TabControl1.SelectedIndex = 1
            oMessageBox.MostrarError("% de desperdicio inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtPorcentaje_desperdicio.Focus()
            Exit Sub
        End If
        Dim Fecha_Final As DateTime
        If Not (DateTime.TryParse(txtFecha_final.Text, Fecha_Final)) Then
            TabControl1.SelectedIndex = 1
            oMessageBox.MostrarError("Fecha y hora inválida.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtFecha_final.Focus()
            Exit Sub
        End If
        Dim Peso_neto As Decimal
        If Not (Decimal.TryParse(txtPeso_neto.Text, Peso_neto)) Then
            TabControl1.SelectedIndex = 1
            oMessageBox.MostrarError("Peso neto inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            txtPeso_neto.Focus()
            Exit Sub
        End If

        ' New tickets must not repeat an existing scale and ticket pair.
        If PARAMETRO_REGISTRO = 0 Then

            If oTIQUES_BASCULA_INTERNOS.EXISTE(Numero_bascula, Numero_tique) Then
                oMessageBox.MostrarError("Número de tique duplicado.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
                txtNumero_tique.Focus()
                Exit Sub
            End If

        Else
            ' When editing, the pair may already belong to the row being edited. Editing row 57:
            ' if REGISTRO returns 0 or 57, the save goes on; if it returns 60, the pair belongs to
            ' another row and is rejected as a duplicate.
            If oTIQUES_BASCULA_INTERNOS.REGISTRO(Numero_bascula, Numero_tique) <> 0 AndAlso oTIQUES_BASCULA_INTERNOS.REGISTRO(Numero_bascula, Numero_tique) <> PARAMETRO_REGISTRO Then
                oMessageBox.MostrarError("Número de tique duplicado.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
                txtNumero_tique.Focus()
                Exit Sub
            End If
        End If

        ' The two lot checks mirror each other. If the product keeps stock by lot, a lot number is
        ' required; if it does not, the lot field must be empty.
        If txtNumero_lote.Text = "" AndAlso oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(txtCodigo.Text) Then
            oMessageBox.MostrarError("Indique el número de lote.", "MOVIMIENTOS > TIQUES BASCULA > Grabar", "", Nothing)
            txtNumero_lote.Focus()
            Exit Sub
        End If
        If txtNumero_lote.Text <> "" AndAlso Not oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(txtCodigo.Text) Then
            oMessageBox.MostrarError("No se debe indicar el número de lote.", "MOVIMIENTOS > TIQUES BASCULA > Grabar", "", Nothing)
            txtNumero_lote.Focus()
            Exit Sub
        End If

        ' SelectedValue is Nothing while the index is -1, as set up in the constructor. This stops
        ' the CByte and CType conversions below from running without a chosen type.
        If txtTipo_procedencia.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Tipo de procedencia inválido.", "", "", Nothing)
            txtTipo_procedencia.Focus()
            Exit Sub
        End If

        Dim Numero_Procedencia As Int32
        ' Every type except OTROS needs a numeric origin. For OTROS, Numero_Procedencia keeps its
        ' default of 0 and the text is not parsed.
        If CByte(txtTipo_procedencia.SelectedValue) <> TiposProcedenciaTiqueBasculaENUM.OTROS Then
            If Not (Int32.TryParse(txtNumero_procedencia.Text, Numero_Procedencia)) Then
                oMessageBox.MostrarError("Número de procedencia inválido.", "MOVIMIENTOS > PESAJE FINAL > Grabar", "", Nothing)
                txtNumero_procedencia.Focus()
                Exit Sub
            End If
        End If
        ' Only PROVEEDOR and ALMACEN are checked against their tables. Any other type, including
        ' OTROS, clears the origin number and name fields instead.
        Select Case CType(txtTipo_procedencia.SelectedValue, TiposProcedenciaTiqueBasculaENUM)
            Case TiposProcedenciaTiqueBasculaENUM.PROVEEDOR
                If Not oTABLA_PROVEEDORES.EXISTE(Numero_Procedencia) Then
                    oMessageBox.MostrarError("Número de proveedor inexistente.", "MOVIMIENTOS > PESAJE FINAL > Grabar", "", Nothing)
                    txtNumero_procedencia.Focus()
                    Exit Sub
                End If
            Case TiposProcedenciaTiqueBasculaENUM.ALMACEN
                ' OrElse stops at the first true test, so a number outside the Int16 range is
                ' rejected before the CType to Int16 runs. For example, 40000 fails the first test
                ' and EXISTE is never called.
                If Numero_Procedencia > Int16.MaxValue OrElse Numero_Procedencia < Int16.MinValue OrElse Not oTABLA_ALMACENES.EXISTE(CType(Numero_Procedencia, Int16)) Then
                    oMessageBox.MostrarError("Número de almacén inexistente.", "MOVIMIENTOS > PESAJE FINAL > Grabar", "", Nothing)
                    txtNumero_procedencia.Focus()
                    Exit Sub
                End If
            Case Else
                txtNumero_procedencia.Text = ""
                txtNombre_procedencia.Text = ""
        End Select

        If txtTipo_destino.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Tipo destino inválido.", "", "", Nothing)
            txtTipo_destino.Focus()
            Exit Sub
        End If
        Dim Numero_destino As Int32
        ' Same rule as for the origin: a number is required unless the type is OTROS. Here OTROS
        ' sets Numero_destino to Int32.MinValue instead of parsing.
        If CByte(txtTipo_destino.SelectedValue) <> TiposDestinoTiqueBasculaENUM.OTROS Then
            If Not (Int32.TryParse(txtNumero_destino.Text, Numero_destino)) Then
                oMessageBox.MostrarError("Número de destino inválido.", "MOVIMIENTOS > PESAJE FINAL > Grabar", "", Nothing)
                txtNumero_destino.Focus()
                Exit Sub
            End If
        Else
            Numero_destino = Int32.MinValue
        End If
        ' CLIENTE numbers must exist in oTABLA_CLIENTES. ALMACEN numbers get the same Int16 range
        ' check as the origin. Any other type passes without a lookup.
        Select Case CType(txtTipo_destino.SelectedValue, TiposDestinoTiqueBasculaENUM)
            Case TiposDestinoTiqueBasculaENUM.CLIENTE
                If Not oTABLA_CLIENTES.EXISTE(Numero_destino) Then
                    oMessageBox.MostrarError("Número de cliente inexistente.", "MOVIMIENTOS > PESAJE FINAL > Grabar", "", Nothing)
                    txtNumero_destino.Focus()
                    Exit Sub
                End If
            Case TiposDestinoTiqueBasculaENUM.ALMACEN
                If Numero_destino > Int16.MaxValue OrElse Numero_destino < Int16.MinValue OrElse Not oTABLA_ALMACENES.EXISTE(CType(Numero_destino, Int16)) Then
                    oMessageBox.MostrarError("Número de almacén inexistente.", "MOVIMIENTOS > PESAJE FINAL > Grabar", "", Nothing)
                    txtNumero_destino.Focus()
                    Exit Sub
                End If
            Case TiposDestinoTiqueBasculaENUM.OTROS
                Numero_destino = Int32.MinValue
            Case Else
        End Select

        Dim Numero_proveedor_stock As Int32
        ' When the product keeps stock by provider, a blank provider field means 0. A filled one
        ' must parse and exist in oTABLA_PROVEEDORES. When it does not keep stock by provider, the
        ' provider field is cleared.
        If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(txtCodigo.Text) Then
            If txtNumero_proveedor_stock.Text <> "" Then
                If Not (Int32.TryParse(txtNumero_proveedor_stock.Text, Numero_proveedor_stock)) Then
                    oMessageBox.MostrarError("Número de proveedor para control de stock inválido.", "MOVIMIENTOS > PESAJE FINAL > Grabar", "", Nothing)
                    txtNumero_proveedor_stock.Focus()
                    Exit Sub
                Else
                    If Not (oTABLA_PROVEEDORES.EXISTE(Numero_proveedor_stock)) Then
                        oMessageBox.MostrarError("Número de proveedor para control de stock inexistente.", "MOVIMIENTOS > PESAJE FINAL > Grabar", "", Nothing)
                        txtNumero_proveedor_stock.Focus()
                        Exit Sub
                    End If
                End If
            Else
                Numero_proveedor_stock = 0
            End If
        Else
            Numero_Procedencia = Int32.MinValue
            txtNumero_proveedor_stock.Text = ""
        End If

        ' A destination product code is required for every destination type, and it must exist in
        ' oTABLA_ITEMS_VENTA.
        If txtCodigo_materia_prima_destino.Text = "" Then
            oMessageBox.MostrarError("Falta el código de materia prima de destino.", "TIQUE INTERNO - PESAJE FINAL", "", Nothing)
            txtCodigo_materia_prima_destino.Focus()
            Exit Sub
        End If
        If Not (oTABLA_ITEMS_VENTA.EXISTE(txtCodigo_materia_prima_destino.Text)) Then
            oMessageBox.MostrarError("Código de materia prima de destino inexistente.", "TIQUE INTERNO - PESAJE FINAL", "", Nothing)
            txtCodigo_materia_prima_destino.Focus()
            Exit Sub
        End If

        ' Close only hides a form shown with ShowDialog, so the caller can still read the controls.
        CANCELADO = False
        Close()
    End Sub

    Private Sub txtNumero_remito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_remito.GotFocus
        txtNumero_remito.SelectAll()
    End Sub

    Private Sub txtNumero_remito_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_remito.KeyPress
        KeyPressed(e, 3)
    End Sub

    Private Sub txtNumero_bascula_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_bascula.GotFocus
        txtNumero_bascula.SelectAll()
    End Sub

    Private Sub txtNumero_bascula_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_bascula.KeyPress
        KeyPressed(e, 2)
    End Sub
    ''' <summary>
    ''' Re-pads the scale number when the field is left, so "3" becomes "03". Text that does not
    ''' parse is left as typed, and cmdGrabar_Click reports it later.
    ''' </summary>
    Private Sub txtNumero_bascula_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_bascula.LostFocus
        Dim x As Int32
        If Int32.TryParse(txtNumero_bascula.Text, x) Then
            txtNumero_bascula.Text = Format(x, "00")
        End If
    End Sub
    ''' <summary>
    ''' Pads the ticket number to eight digits on leaving the field, so 1234 becomes "00001234".
    ''' Unparseable text stays as typed.
    ''' </summary>
    Private Sub txtNumero_tique_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_tique.LostFocus
        Dim x As Int32
        If Int32.TryParse(Me.txtNumero_tique.Text, x) Then
            txtNumero_tique.Text = Format(x, "00000000")
        End If
    End Sub

    ''' <summary>
    ''' Copies the date picked in the calendar into txtFecha as dd/MM/yyyy. That text field is the
    ''' one cmdGrabar_Click parses.
    ''' </summary>
    Private Sub dtpFecha_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFecha.CloseUp
        txtFecha.Text = Format(dtpFecha.Value, "dd/MM/yyyy")
        txtFecha.Focus()
        ' SendKeys goes to the control with focus, so this TAB moves on from txtFecha, which was
        ' just focused, to the next control in tab order.
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' All weight and percentage LostFocus handlers reformat parsable text to "###,###,##0.00", so
    ''' 1500 becomes "1,500.00" under a comma-grouping culture. Invalid text is kept so the save
    ''' check can flag it.
    ''' </summary>
    Private Sub txtPeso_entrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_inicial.LostFocus

        Dim fNeto As Decimal
        If Decimal.TryParse(txtPeso_inicial.Text, fNeto) Then
            txtPeso_inicial.Text = Format(fNeto, "###,###,##0.00")
        End If
    End Sub

    Private Sub txtPeso_neto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_neto.LostFocus
        Dim fNeto As Decimal
        If Decimal.TryParse(txtPeso_neto.Text, fNeto) Then
            txtPeso_neto.Text = Format(fNeto, "###,###,##0.00")
        End If
    End Sub
    Private Sub txtPeso_salida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_final.LostFocus

        Dim fNeto As Decimal
        If Decimal.TryParse(txtPeso_final.Text, fNeto) Then
            txtPeso_final.Text = Format(fNeto, "###,###,##0.00")
        End If
    End Sub

    Private Sub txtPorcentaje_desperdicio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorcentaje_desperdicio.GotFocus
        txtPorcentaje_desperdicio.SelectAll()
    End Sub

    Private Sub txtPorcentaje_desperdicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorcentaje_desperdicio.KeyPress
        KeyPressed(e, 1)
    End Sub

    Private Sub txtPorcentaje_desperdicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorcentaje_desperdicio.LostFocus

        Dim fPorcentajeDesperdicio As Decimal
        If Decimal.TryParse(txtPorcentaje_desperdicio.Text, fPorcentajeDesperdicio) Then
            txtPorcentaje_desperdicio.Text = Format(fPorcentajeDesperdicio, "###,###,##0.00")
        End If
    End Sub
    Private Sub txtNumero_lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_lote.GotFocus
        txtNumero_lote.SelectAll()
    End Sub

    Private Sub txtNumero_lote_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_lote.KeyPress
        KeyPressed(e, 3)
    End Sub

    ''' <summary>
    ''' Opens the search that matches the chosen origin type and fills the number and name from the
    ''' pick. A NUMERO of 0 means nothing was picked, and the fields stay unchanged.
    ''' </summary>
    Private Sub cmdBuscarProcedencia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarProcedencia.Click
        If txtTipo_procedencia.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Seleccione la procedencia.", "MOVIMIENTOS > PESAJE FINAL > PESAJE FINAL", "", Nothing)
            txtTipo_procedencia.Focus()
            Exit Sub
        End If
        Select Case CType(txtTipo_procedencia.SelectedValue, TiposProcedenciaTiqueBasculaENUM)
            Case TiposProcedenciaTiqueBasculaENUM.PROVEEDOR
                oBuscar_proveedor.Buscar()
                If oBuscar_proveedor.NUMERO = 0 Then txtNumero_procedencia.Focus() : Exit Sub
                txtNumero_procedencia.Text = oBuscar_proveedor.NUMERO.ToString
                txtNombre_procedencia.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(oBuscar_proveedor.NUMERO)
            Case TiposProcedenciaTiqueBasculaENUM.ALMACEN
                oBuscar_almacen.Buscar(0)
                If oBuscar_almacen.NUMERO = 0 Then txtNumero_procedencia.Focus() : Exit Sub
                txtNumero_procedencia.Text = oBuscar_almacen.NUMERO.ToString
                txtNombre_procedencia.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(oBuscar_almacen.NUMERO)
            Case Else
        End Select
        ' Focusing the number field and sending TAB makes it lose focus. That runs
        ' txtNumero_almacen_procedencia_LostFocus, which looks the name up again from the number
        ' now in the field.
        txtNumero_procedencia.Focus()
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmdBuscarDestino_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarDestino.Click
        If txtTipo_destino.SelectedValue Is Nothing Then
            oMessageBox.MostrarError("Seleccione la destino.", "MOVIMIENTOS > PESAJE FINAL > PESAJE FINAL", "", Nothing)
            txtTipo_destino.Focus()
            Exit Sub
        End If
        Select Case CType(txtTipo_destino.SelectedValue, TiposDestinoTiqueBasculaENUM)
            Case TiposDestinoTiqueBasculaENUM.CLIENTE
                oBuscar_cliente.Buscar()
                If oBuscar_cliente.NUMERO = 0 Then txtNumero_destino.Focus() : Exit Sub
                txtNumero_destino.Text = oBuscar_cliente.NUMERO.ToString
                txtNombre_destino.Text = oTABLA_CLIENTES.SELECT_NOMBRE(oBuscar_cliente.NUMERO)
            Case TiposDestinoTiqueBasculaENUM.ALMACEN
                ' For the destination store, the value returned by Buscar(0) is tested for 0. The
                ' origin handler tests oBuscar_almacen.NUMERO instead.
                If oBuscar_almacen.Buscar(0) = 0 Then txtNumero_destino.Focus() : Exit Sub
                txtNumero_destino.Text = oBuscar_almacen.NUMERO.ToString
                txtNombre_destino.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(oBuscar_almacen.NUMERO)
            Case Else
        End Select
        txtNumero_destino.Focus()
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtNumero_almacen_procedencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_procedencia.GotFocus
        txtNumero_procedencia.SelectAll()
    End Sub

    Private Sub txtNumero_procedencia_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_procedencia.KeyPress
        KeyPressed(e, 0)
    End Sub

    ''' <summary>
    ''' Rebuilds the origin name from the typed number each time the field is left. The name is
    ''' cleared first, so a missing type, unparseable text or unknown number all leave it blank.
    ''' </summary>
    Private Sub txtNumero_almacen_procedencia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_procedencia.LostFocus
        txtNombre_procedencia.Text = ""
        Dim x As Int32
        If txtTipo_procedencia.SelectedValue Is Nothing Then
            Exit Sub
        End If
        If Int32.TryParse(txtNumero_procedencia.Text, x) Then
            Select Case CType(txtTipo_procedencia.SelectedValue, TiposProcedenciaTiqueBasculaENUM)
                Case TiposProcedenciaTiqueBasculaENUM.PROVEEDOR
                    If oTABLA_PROVEEDORES.EXISTE(x) Then
                        txtNombre_procedencia.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(x)
                    Else
                        txtNombre_procedencia.Text = ""
                    End If
                    Exit Select
                Case TiposProcedenciaTiqueBasculaENUM.ALMACEN
                    ' Numbers from Int16.MaxValue upward skip the store lookup, so the CType to
                    ' Int16 below is not reached for them and the name stays blank.
                    If x >= Int16.MaxValue Then Exit Select
                    If oTABLA_ALMACENES.EXISTE(CType(x, Int16)) Then
                        txtNombre_procedencia.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(CType(x, Int16))
                    Else
                        txtNombre_procedencia.Text = ""
                    End If
                    Exit Select
                Case Else
            End Select
        End If
    End Sub

    Private Sub txtNumero_almacen_destino_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_destino.GotFocus
        txtNumero_destino.SelectAll()
    End Sub

    Private Sub txtNumero_destino_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_destino.KeyPress
        KeyPressed(e, 0)
    End Sub

    ''' <summary>
    ''' Destination counterpart of the origin LostFocus handler: the name is cleared first and
    ''' refilled only for an existing client or store.
    ''' </summary>
    Private Sub txtNumero_destino_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_destino.LostFocus
        txtNombre_destino.Text = ""
        Dim x As Int32
        If txtTipo_destino.SelectedValue Is Nothing Then
            Exit Sub
        End If
        If Int32.TryParse(txtNumero_destino.Text, x) Then
            Select Case CType(txtTipo_destino.SelectedValue, TiposDestinoTiqueBasculaENUM)
                Case TiposDestinoTiqueBasculaENUM.CLIENTE
                    If oTABLA_CLIENTES.EXISTE(x) Then
                        txtNombre_destino.Text = oTABLA_CLIENTES.SELECT_NOMBRE(x)
                    Else
                        txtNombre_destino.Text = ""
                    End If
                Case TiposDestinoTiqueBasculaENUM.ALMACEN
                    If x >= Int16.MaxValue Then Exit Select
                    If oTABLA_ALMACENES.EXISTE(CType(x, Int16)) Then
                        txtNombre_destino.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(CType(x, Int16))
                    Else
                        txtNombre_destino.Text = ""
                    End If
                Case Else
            End Select
        End If
    End Sub

    Private Sub txtTipo_destino_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_destino.KeyPress
        KeyPressed(e, 0)
    End Sub

    ''' <summary>
    ''' Enables the destination number field and its search button for ALMACEN and CLIENTE, and
    ''' disables both for OTROS. The destination product search button is enabled only for ALMACEN.
    ''' Other type values leave the controls as they are.
    ''' </summary>
    Private Sub txtTipo_destino_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipo_destino.SelectedIndexChanged
        ' Binding the list and resetting its index in the constructor raise this event with no
        ' value. Returning here keeps CByte from converting Nothing.
        If txtTipo_destino.SelectedValue Is Nothing Then
            Exit Sub
        End If

        If CByte(txtTipo_destino.SelectedValue) = TiposDestinoTiqueBasculaENUM.ALMACEN Then
            txtNumero_destino.Enabled = True
            cmdBuscarDestino.Enabled = True
            cmdBuscarCodigoDestino.Enabled = True
        ElseIf CByte(txtTipo_destino.SelectedValue) = TiposDestinoTiqueBasculaENUM.OTROS Then
            txtNumero_destino.Enabled = False
            cmdBuscarDestino.Enabled = False
            cmdBuscarCodigoDestino.Enabled = False
        ElseIf CByte(txtTipo_destino.SelectedValue) = TiposDestinoTiqueBasculaENUM.CLIENTE Then
            txtNumero_destino.Enabled = True
            cmdBuscarDestino.Enabled = True
            cmdBuscarCodigoDestino.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moves focus to a fixed first field of each tab: driver on tab 0, final time on tab 1, notes
    ''' on tab 2.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                txtConductor.Focus()
            Case 1
                txtFecha_final.Focus()
            Case 2
                txtObservaciones.Focus()
        End Select
    End Sub

    Private Sub txtTipo_procedencia_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_procedencia.KeyPress
        KeyPressed(e, 0)
    End Sub

    Private Sub txtCodigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.GotFocus
        txtCodigo.SelectAll()
    End Sub

    ''' <summary>
    ''' F3 in the product code field opens the same product search as the search button.
    ''' </summary>
    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.F3 Then
            cmdBusacarItem_Click(sender, e)
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        KeyPressed(e, 0)
    End Sub

    ''' <summary>
    ''' Buscar returns the chosen code, and an empty string means the search was closed without a
    ''' pick. Focusing the code field and sending TAB makes it lose focus, so txtCodigo_LostFocus
    ''' fills the description and sets up the stock-provider controls.
    ''' </summary>
    Private Sub cmdBusacarItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBusacarItem.Click
        Dim sCodigoAux As String
        sCodigoAux = oBuscar_materia_prima.Buscar()
        If sCodigoAux <> "" Then
            txtCodigo.Text = sCodigoAux
            txtCodigo.Focus()
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' The description is cleared first, so an unknown code leaves it blank. For an unknown code
    ''' the stock-provider controls keep their earlier state.
    ''' </summary>
    Private Sub txtCodigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.LostFocus
        txtDescripcion.Text = ""
        If oTABLA_ITEMS_VENTA.EXISTE(txtCodigo.Text) Then
            If oTABLA_ITEMS_VENTA.EXISTE(txtCodigo.Text) Then
                txtDescripcion.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(txtCodigo.Text, Nothing)


                ' Products without stock by provider lose any typed provider and have the provider
                ' controls disabled. Products with it get the controls enabled, and their current
                ' values are kept.
                If Not oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(txtCodigo.Text) Then
                    txtNumero_proveedor_stock.Text = ""
                    txtNombre_proveedor_stock.Text = ""
                    txtNumero_proveedor_stock.Enabled = False
                    cmdBuscarProveedorStock.Enabled = False
                Else
                    txtNumero_proveedor_stock.Enabled = True
                    cmdBuscarProveedorStock.Enabled = True
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Buscar returns the chosen provider number, and 0 means none was picked. The TAB afterwards
    ''' leaves the field, so txtNumero_proveedor_stock_LostFocus confirms the name again.
    ''' </summary>
    Private Sub cmdBuscarProveedorStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarProveedorStock.Click
        Dim nCuenta As Int32 = oBuscar_proveedor.Buscar()
        If nCuenta <> 0 Then
            txtNumero_proveedor_stock.Text = nCuenta.ToString
            txtNombre_proveedor_stock.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(nCuenta)
            txtNumero_proveedor_stock.Focus()
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNumero_proveedor_stock_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_proveedor_stock.GotFocus
        txtNumero_proveedor_stock.SelectAll()
    End Sub

    Private Sub txtNumero_proveedor_stock_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_proveedor_stock.KeyPress
        KeyPressed(e, 2)
    End Sub

    ''' <summary>
    ''' The name is shown only when the text parses as Int32 and the provider exists. Otherwise it
    ''' is blank, which includes the blank number that cmdGrabar_Click treats as 0.
    ''' </summary>
    Private Sub txtNumero_proveedor_stock_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_proveedor_stock.LostFocus
        Dim nCuenta As Int32
        If Not (Int32.TryParse(txtNumero_proveedor_stock.Text, nCuenta)) Then
            txtNombre_proveedor_stock.Text = ""
            Exit Sub
        End If
        If Not (oTABLA_PROVEEDORES.EXISTE(nCuenta)) Then
            txtNombre_proveedor_stock.Text = ""
            Exit Sub
        End If
        txtNombre_proveedor_stock.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(nCuenta)
    End Sub

    Private Sub txtCodigo_materia_prima_destino_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo_materia_prima_destino.GotFocus
        txtCodigo_materia_prima_destino.SelectAll()
    End Sub

    Private Sub txtCodigo_materia_prima_destino_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo_materia_prima_destino.KeyPress
        KeyPressed(e, 3)
    End Sub

    ''' <summary>
    ''' This search is read through its CODIGO property after Buscar, and an empty CODIGO means
    ''' nothing was picked.
    ''' </summary>
    Private Sub cmdBuscarCodigoDestino_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscarCodigoDestino.Click
        oBuscar_materia_prima.Buscar()
        If oBuscar_materia_prima.CODIGO <> "" Then
            txtCodigo_materia_prima_destino.Text = oBuscar_materia_prima.CODIGO
            txtDescripcion_materia_prima_destino.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(oBuscar_materia_prima.CODIGO, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' The last line always sets the description from SELECT_DESCRIPCION for the typed code, after
    ''' the existence check has run.
    ''' </summary>
    Private Sub txtCodigo_materia_prima_destino_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo_materia_prima_destino.LostFocus
        If Not (oTABLA_ITEMS_VENTA.EXISTE(txtCodigo_materia_prima_destino.Text)) Then
            txtDescripcion_materia_prima_destino.Text = ""
        End If
        txtDescripcion_materia_prima_destino.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(txtCodigo_materia_prima_destino.Text, Nothing)
    End Sub

    Private Sub txtNumero_procedencia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero_procedencia.TextChanged

    End Sub
End Class
