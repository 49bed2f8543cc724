' Edits one weighbridge ticket row of TIQUES_BASCULA: it loads an existing row, found by
' PARAMETRO_REGISTRO together with mDB.REGISTRO_CUIT, or starts blank when PARAMETRO_REGISTRO is
' zero. The constructor fills five lookup combo boxes from their type tables, and the Load handler
' copies the stored row into the controls. The focus, key and selection handlers keep dependent
' fields in step: they look up names from numbers, zero-pad numbers, reformat amounts and
' recompute totals through TOTALIZA and TOTALIZA_CUADRILLERO. Several handlers chain through
' events: changing the producer type blanks the producer number, which resets the operator combo
' and operator number, so the order in which controls are set matters. cmdGrabar_Click validates
' every field in a fixed sequence, clears price and cost fields that the chosen types exclude, and
' asks for a stock warehouse; only when one is chosen does it clear CANCELADO and close, and no
' database write happens in this form.
Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

Public Class frmMovimientos_tiques_bascula_grabar
    ''' <summary>
    ''' Stays True unless cmdGrabar_Click passes every check and a warehouse is chosen; closing the
    ''' form any other way leaves it True, which is how an accepted entry can be told apart from an
    ''' abandoned one.
    ''' </summary>
    Public CANCELADO As Boolean = True
    ''' <summary>
    ''' Registro key of the ticket to edit, where zero means a new ticket. Load treats any non-zero
    ''' value as True in its If, and cmdGrabar_Click uses it to choose between the two
    ''' duplicate-ticket rules.
    ''' </summary>
    Public PARAMETRO_REGISTRO As Integer
    ''' <summary>
    ''' Warehouse number carried through the form. Load copies it from the stored row, or uses
    ''' -32768 when that column is null. cmdGrabar_Click passes it to oBuscar_almacen.Buscar as the
    ''' starting value and then replaces it with the warehouse chosen there.
    ''' </summary>
    Public NUMERO_ALMACEN As Int16

    ''' <summary>
    ''' Builds the controls first, because the combo boxes filled below must already exist. Each
    ''' lookup table is read with a SqlDataAdapter, which opens and closes its own connection from
    ''' the connection string, and is bound through a BindingSource sorted by TIPO. Assigning
    ''' DataSource can fire the combos' SelectedIndexChanged handlers, so those may run here before
    ''' any record is loaded.
    ''' </summary>
    Public Sub New()

        Call InitializeComponent()

        ' The display column is built in SQL as the type number followed by the text: STR pads the
        ' number to a fixed width and LTRIM strips the leading spaces, so TIPO 2 with text ABC
        ' shows as "2 - ABC", while the combo keeps TIPO as its value.
        Using DA As New SqlClient.SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_COSECHADOR", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim DT As New DataTable
            Call DA.Fill(DT)
            Dim BS As New BindingSource
            BS.DataSource = DT
            BS.Sort = "TIPO"
            txtTipo_cosechador.DisplayMember = "DESCRIPCION"
            txtTipo_cosechador.ValueMember = "TIPO"
            txtTipo_cosechador.DataSource = BS
            ' Starting with no selection lets cmdGrabar_Click detect a missing choice through
            ' SelectedValue Is Nothing; the producer, price and cost-type combos below follow the
            ' same pattern.
            txtTipo_cosechador.SelectedIndex = -1
        End Using

        Using DA As New SqlClient.SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION_TIPO FROM TIPOS_PRODUCTOR_MATERIA_PRIMA", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim DT As New DataTable
            Call DA.Fill(DT)
            Dim BS As New BindingSource
            BS.DataSource = DT
            BS.Sort = "TIPO"
            txtTipo_productor.DisplayMember = "DESCRIPCION_TIPO"
            txtTipo_productor.ValueMember = "TIPO"
            txtTipo_productor.DataSource = BS
            txtTipo_productor.SelectedIndex = -1
        End Using

        Using DA As New SqlClient.SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_PRECIO_MATERIA_PRIMA", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim DT As New DataTable
            Call DA.Fill(DT)
            Dim BS As New BindingSource
            BS.DataSource = DT
            BS.Sort = "TIPO"
            txtTipo_precio_materia_prima.DisplayMember = "DESCRIPCION"
            txtTipo_precio_materia_prima.ValueMember = "TIPO"
            txtTipo_precio_materia_prima.DataSource = BS
            txtTipo_precio_materia_prima.SelectedIndex = -1
        End Using

        Using DA As New SqlClient.SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_COSTO_CUADRILLERO", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim DT As New DataTable
            Call DA.Fill(DT)
            Dim BS As New BindingSource
            BS.DataSource = DT
            BS.Sort = "TIPO"
            txtTipo_costo_cuadrillero.DisplayMember = "DESCRIPCION"
            txtTipo_costo_cuadrillero.ValueMember = "TIPO"
            txtTipo_costo_cuadrillero.DataSource = BS
            txtTipo_costo_cuadrillero.SelectedIndex = -1
        End Using

        ' The operator combo differs from the other four. Its display column is DESCRIPCION_TIPO,
        ' and it gets an extra empty row, so "no operator" is a real entry whose TIPO is DBNull
        ' rather than an empty selection.
        Using DA As New SqlClient.SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION_TIPO FROM TIPOS_OPERADOR_INYM", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            Dim DT As New DataTable
            Call DA.Fill(DT)
            ' NewRow leaves every column null, so the added row has a DBNull TIPO and an empty
            ' description; the ascending sort on TIPO places this null row ahead of the numbered
            ' ones.
            DT.Rows.Add(DT.NewRow)
            Dim BS As New BindingSource
            BS.DataSource = DT
            BS.Sort = "TIPO"
            txtTipo_operador.DisplayMember = "DESCRIPCION_TIPO"
            txtTipo_operador.ValueMember = "TIPO"
            txtTipo_operador.DataSource = BS
            ' Index 0 is therefore the blank row, and SelectedValue starts as DBNull.Value.
            ' txtNumero_proveedor_LostFocus and txtTipo_operador_SelectedIndexChanged test for
            ' that value to mean no operator chosen.
            txtTipo_operador.SelectedIndex = 0
        End Using

    End Sub

    ''' <summary>
    ''' Reads PARAMETRO_REGISTRO, so that field must be set before the form is shown. With a
    ''' non-zero key it copies one stored row into the controls; with zero it only sets the defaults
    ''' of a new ticket in the fields the user does not type.
    ''' </summary>
    Private Sub frmMovimientos_tiques_neto_modificar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The Integer is converted to Boolean here: any non-zero value loads a stored row, and 0
        ' takes the new-record branch.
        If Me.PARAMETRO_REGISTRO Then
            '----------------------------------------------------------------------------------------------------
            '   Cargo los datos del tique báscula.
            '----------------------------------------------------------------------------------------------------
            Using CN As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                Call CN.Open()
                ' The query is parameterised on both keys, REGISTRO_CUIT from mDB and REGISTRO
                ' from this form, and only the first row returned is read.
                Using CMD As New SqlClient.SqlCommand("SELECT * FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", CN)
                    CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    CMD.Parameters.AddWithValue("@REGISTRO", Me.PARAMETRO_REGISTRO)
                    With CMD.ExecuteReader()
                        ' The result of Read is not tested, so a row with this key is expected to
                        ' exist whenever PARAMETRO_REGISTRO is non-zero.
                        Call .Read()
                        ' Dates and numbers are shown in the same fixed formats the LostFocus
                        ' handlers produce: the scale number is padded to two digits and the
                        ' ticket to eight, so ticket 123 shows as 00000123.
                        Me.txtFecha.Text = Format(.Item("FECHA"), "dd/MM/yyyy")
                        Me.txtNumero_bascula.Text = Format(.Item("NUMERO_BASCULA"), "00")
                        Me.txtNumero_tique.Text = Format(.Item("NUMERO_TIQUE"), "00000000")
                        '
                        Me.txtCodigo.Text = .Item("CODIGO_MATERIA_PRIMA").ToString
                        Me.txtDescripcion.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(.Item("CODIGO_MATERIA_PRIMA").ToString, Nothing)
                        '
                        Me.txtTipo_productor.SelectedValue = .Item("TIPO_PRODUCTOR")
                        ' Setting txtTipo_productor first matters. Its SelectedIndexChanged
                        ' handler blanks txtNumero_proveedor, so the producer number has to be
                        ' written after it, as both branches below do.
                        If CByte(.Item("TIPO_PRODUCTOR")) = TelvoRo.Module2.TiposProductorMateriaPrimaENUM.PROVEEDOR_MATERIA_PRIMA Then
                            '---------------------------------------------------------------------------------------------------------
                            '   La materia prima fue adquirida a un proveedor de la sociedad.
                            '---------------------------------------------------------------------------------------------------------
                            Me.txtNumero_proveedor.Text = .Item("NUMERO_PROVEEDOR").ToString
                            ' For the PROVEEDOR_MATERIA_PRIMA type the number is a supplier
                            ' number, so the name comes from oTABLA_PROVEEDORES; the other branch
                            ' reads the same NUMERO_PROVEEDOR column as a chacra number.
                            Me.txtNombre.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(.Item("NUMERO_PROVEEDOR"))
                        Else
                            '---------------------------------------------------------------------------------------------------------
                            '   La materia prima fue adquirida
                            '   (1) a un productor que tiene su chacra o campo o planta dado de alta como propia en el sistema o
                            '   (2) a un productor que tiene su chacra o campo o planta pero no está dado de alta en el sistema.
                            '---------------------------------------------------------------------------------------------------------
                            If Not .Item("NUMERO_PROVEEDOR") Is DBNull.Value Then
                                ' A null number is allowed for non-supplier producers, matching
                                ' the blank chacra number that cmdGrabar_Click accepts after
                                ' confirmation; in that case the number and name boxes are not
                                ' touched.
                                Me.txtNumero_proveedor.Text = .Item("NUMERO_PROVEEDOR").ToString
                                Me.txtNombre.Text = oTABLA_CHACRAS.SELECT_NOMBRE(.Item("NUMERO_PROVEEDOR"))
                            End If
                        End If
                        '
                        If .Item("TIPO_OPERADOR") IsNot DBNull.Value Then
                            ' The operator fields are set after txtNumero_proveedor because
                            ' writing that box fires its TextChanged handler, which resets the
                            ' operator combo to the blank row and empties txtNumero_operador. A
                            ' null TIPO_OPERADOR selects index 0, the blank row added in the
                            ' constructor.
                            Me.txtTipo_operador.SelectedValue = CByte(.Item("TIPO_OPERADOR"))
                        Else
                            Me.txtTipo_operador.SelectedIndex = 0
                        End If
                        ' This is written after the operator type for a reason. Changing the
                        ' operator selection runs txtTipo_operador_SelectedIndexChanged, which
                        ' clears this box and may look a number up, so the stored value must be
                        ' written last to stay.
                        Me.txtNumero_operador.Text = .Item("NUMERO_OPERADOR").ToString
                        '
                        Me.txtPeso_entrada.Text = Format(.Item("PESO_ENTRADA"), "###,###,##0.00")
                        ' The pattern "###,###,##0.00" always keeps at least one integer digit and
                        ' two decimals. Group and decimal separators come from the current
                        ' culture, so 1234.5 shows as 1,234.50 under an English culture.
                        Me.txtFecha_entrada.Text = Format(.Item("FECHA_ENTRADA"), "dd/MM/yyyy HH:mm")
                        Me.txtPeso_salida.Text = Format(.Item("PESO_SALIDA"), "###,###,##0.00")
                        Me.txtPorcentaje_desperdicio.Text = Format(.Item("PORCENTAJE_DESPERDICIO"), "###,###,##0.00")
                        Me.txtFecha_salida.Text = Format(.Item("FECHA_SALIDA"), "dd/MM/yyyy HH:mm")
                        Me.txtPeso_neto2.Text = Format(.Item("PESO_NETO2"), "###,###,##0.00")
                        '
                        Me.txtTipo_precio_materia_prima.SelectedValue = .Item("TIPO_PRECIO")
                        '
                        If Not .Item("PRECIO_MATERIA_PRIMA") Is DBNull.Value Then
                            ' A null price becomes an empty box, which cmdGrabar_Click later reads
                            ' as no price (Decimal.MinValue). Prices keep four decimals, while
                            ' amounts keep two.
                            Me.txtPrecio_materia_prima.Text = Format(.Item("PRECIO_MATERIA_PRIMA"), "###,###,##0.0000")
                        Else
                            Me.txtPrecio_materia_prima.Text = ""
                        End If
                        If Not .Item("FECHA_PRECIO_MATERIA_PRIMA") Is DBNull.Value Then
                            Me.txtFecha_precio_materia_prima.Text = Format(.Item("FECHA_PRECIO_MATERIA_PRIMA"), "dd/MM/yyyy")
                        Else
                            Me.txtFecha_precio_materia_prima.Text = "__/__/____"
                        End If
                        ' This stored total shows only until TOTALIZA runs at the end of this
                        ' block. TOTALIZA recomputes txtImporte_total from the net weight and
                        ' price, or blanks it when either cannot be parsed.
                        Me.txtImporte_total.Text = Format(.Item("IMPORTE_TOTAL"), "###,###,##0.00")
                        '
                        Dim LIQUIDACION_COMPRA As Integer
                        ' The purchase settlement is found through the ticket rather than read
                        ' from this row. When one exists, its number is shown as NUMERO1 padded to
                        ' four digits, NUMERO2 padded to eight, then the letter, so 3, 1520 and A
                        ' give "0003 - 00001520 A". LIQUIDACION_COMPRA stays 0 otherwise and is
                        ' not used after this block.
                        If oTIQUES_BASCULA.EXISTE_REGISTRO_LIQUIDACION_COMPRA(Me.PARAMETRO_REGISTRO) Then
                            LIQUIDACION_COMPRA = oTIQUES_BASCULA.SELECT_REGISTRO_LIQUIDACION_COMPRA(Me.PARAMETRO_REGISTRO)
                            Me.txtNumero_liquidacion_compra.Text = Format(oCOMPRAS_FACTURAS.SELECT_NUMERO1(LIQUIDACION_COMPRA), "0000") & " - " & Format(oCOMPRAS_FACTURAS.SELECT_NUMERO2(LIQUIDACION_COMPRA), "00000000") & " " & oCOMPRAS_FACTURAS.SELECT_LETRA(LIQUIDACION_COMPRA)
                        Else
                            LIQUIDACION_COMPRA = 0
                            Me.txtNumero_liquidacion_compra.Text = ""
                        End If
                        '
                        Me.txtConductor.Text = .Item("CONDUCTOR").ToString
                        Me.txtDominio.Text = .Item("DOMINIO").ToString
                        Me.txtDominio_acoplado.Text = .Item("DOMINIO_ACOPLADO").ToString
                        Me.txtNumero_remito.Text = .Item("NUMERO_REMITO").ToString

                        ' As with the producer, the cuadrillero number and name are filled only
                        ' for the CUADRILLERO type and are emptied for every other type. Setting
                        ' the combo first runs txtTipo_cosechador_SelectedIndexChanged, which
                        ' enables or disables the number box and calls TOTALIZA.
                        Me.txtTipo_cosechador.SelectedValue = .Item("TIPO_COSECHADOR")
                        If CByte(.Item("TIPO_COSECHADOR")) = TelvoRo.Module2.TiposCosechadorENUM.CUADRILLERO Then
                            Me.txtNumero_cuadrillero.Text = .Item("NUMERO_CUADRILLERO").ToString
                            Me.txtNombre_cuadrillero.Text = oTABLA_CUADRILLEROS.SELECT_NOMBRE(.Item("NUMERO_CUADRILLERO"))
                        Else
                            Me.txtNumero_cuadrillero.Text = ""
                            Me.txtNombre_cuadrillero.Text = ""
                        End If
                        '
                        If Not .Item("COSTO_CUADRILLERO") Is DBNull.Value Then
                            ' A null cost and null cost dates become empty or placeholder text.
                            ' cmdGrabar_Click treats an empty cost box as no cost
                            ' (Decimal.MinValue) and then skips both cost date checks.
                            Me.txtCosto_cuadrillero.Text = Format(.Item("COSTO_CUADRILLERO"), "###,###,##0.0000")
                        Else
                            Me.txtCosto_cuadrillero.Text = ""
                        End If
                        If Not .Item("FECHA_COSTO_CUADRILLERO") Is DBNull.Value Then
                            Me.txtFecha_costo_cuadrillero.Text = Format(.Item("FECHA_COSTO_CUADRILLERO"), "dd/MM/yyyy")
                        Else
                            Me.txtFecha_costo_cuadrillero.Text = "  /  /"
                        End If
                        If Not .Item("FECHA_VENCE_COSTO_CUADRILLERO") Is DBNull.Value Then
                            Me.txtFecha_vence_costo_cuadrillero.Text = Format(.Item("FECHA_VENCE_COSTO_CUADRILLERO"), "dd/MM/yyyy")
                        Else
                            Me.txtFecha_vence_costo_cuadrillero.Text = "  /  /"
                        End If
                        Me.txtTipo_costo_cuadrillero.SelectedValue = .Item("TIPO_COSTO_CUADRILLERO")

                        ' Both cuadrillero amounts are displayed as stored. TOTALIZA_CUADRILLERO
                        ' is not called here, so this total is recomputed only when the cost box
                        ' later loses focus.
                        Me.txtImporte_total_cuadrillero.Text = Format(.Item("IMPORTE_TOTAL_CUADRILLERO"), "###,###,##0.00")
                        Me.txtImporte_pagado_cuadrillero.Text = Format(.Item("IMPORTE_PAGADO_CUADRILLERO"), "###,###,##0.00")

                        Me.txtObservaciones.Text = .Item("OBSERVACIONES").ToString
                        ' REGISTRO_TIQUE_BASCULA_INICIAL is shown as plain text and left empty
                        ' when null, the same value the new-record branch sets.
                        If .Item("REGISTRO_TIQUE_BASCULA_INICIAL") IsNot DBNull.Value Then
                            Me.txtRegistro_tique_bruto.Text = .Item("REGISTRO_TIQUE_BASCULA_INICIAL").ToString
                        Else

                            Me.txtRegistro_tique_bruto.Text = ""

                        End If
                        '
                        If .Item("NUMERO_ALMACEN") IsNot DBNull.Value Then

                            ' Assigning the column value to the Int16 field converts it
                            ' implicitly.
                            Me.NUMERO_ALMACEN = .Item("NUMERO_ALMACEN")

                        Else

                            ' -32768 is Int16.MinValue and marks a row with no warehouse; it
                            ' becomes the starting value handed to oBuscar_almacen.Buscar when the
                            ' ticket is accepted.
                            Me.NUMERO_ALMACEN = -32768

                        End If
                        txtNumero_lote.Text = .Item("NUMERO_LOTE").ToString
                        ' TOTALIZA runs after every field is loaded because it needs txtCodigo,
                        ' txtPeso_neto2 and txtPrecio_materia_prima; it also rewrites
                        ' txtPeso_neto2 in the two-decimal format.
                        Call Me.TOTALIZA()

                        ' The reader is not in a Using block, so it is closed explicitly before
                        ' the command and connection are disposed.
                        Call .Close()
                    End With
                End Using
            End Using
        Else
            '----------------------------------------------------------------------------------------------------
            '   Es el ingreso de un nuevo registro.
            '----------------------------------------------------------------------------------------------------
            Me.txtNumero_liquidacion_compra.Text = ""
            ' A new ticket has nothing paid to the cuadrillero yet, so this box shows 0.00, and
            ' there is no settlement or initial ticket to display.
            Me.txtImporte_pagado_cuadrillero.Text = Format(0, "###,###,##0.00")
            Me.txtRegistro_tique_bruto.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Every GotFocus handler in this form selects the whole text, so typing replaces the old value
    ''' instead of inserting into it.
    ''' </summary>
    Private Sub txtConductor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConductor.GotFocus
        Call Me.txtConductor.SelectAll()
    End Sub

    Private Sub txtConductor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConductor.KeyPress
        ' Each KeyPress handler passes the event to KeyPressed with a category chosen for the
        ' field: TEXTO for free text such as driver, plates, remito, lote and observations.
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.TEXTO)
    End Sub

    Private Sub txtDominio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDominio.GotFocus
        Call Me.txtDominio.SelectAll()
    End Sub

    Private Sub txtDominio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.TEXTO)
    End Sub

    Private Sub txtDominio_acoplado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDominio_acoplado.GotFocus
        Call Me.txtDominio_acoplado.SelectAll()
    End Sub

    Private Sub txtDominio_acoplado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio_acoplado.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.TEXTO)
    End Sub

    Private Sub txtFecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.GotFocus
        Call Me.txtFecha.SelectAll()
    End Sub

    Private Sub txtFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha.KeyPress
        ' Date boxes pass FECHA. Weights, prices, costs and the waste percentage pass DECIMAL, and
        ' the scale number passes ENTERO.
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub

    Private Sub txtFecha_entrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_entrada.GotFocus
        Call Me.txtFecha_entrada.SelectAll()
    End Sub
    Private Sub txtFecha_entrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_entrada.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub

    Private Sub txtFecha_salida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_salida.GotFocus
        Call Me.txtFecha_salida.SelectAll()
    End Sub
    Private Sub txtFecha_salida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_salida.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub

    Private Sub txtNumero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_tique.GotFocus
        Call Me.txtNumero_tique.SelectAll()
    End Sub

    Private Sub txtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_tique.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub

    Private Sub txtNumero_cuadrillero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_cuadrillero.GotFocus
        Call Me.txtNumero_cuadrillero.SelectAll()
    End Sub

    Private Sub txtNumero_cuadrillero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_cuadrillero.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub

    Private Sub txtNumero_proveedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_proveedor.GotFocus
        Call Me.txtNumero_proveedor.SelectAll()
    End Sub

    Private Sub txtNumero_proveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_proveedor.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub

    Private Sub txtObservaciones_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtObservaciones.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.TEXTO)
    End Sub

    Private Sub txtPeso_entrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_entrada.GotFocus
        Call Me.txtPeso_entrada.SelectAll()
    End Sub

    Private Sub txtPeso_entrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeso_entrada.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.DECIMAL)
    End Sub

    Private Sub txtPeso_neto2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_neto2.GotFocus
        Call Me.txtPeso_neto2.SelectAll()
    End Sub

    Private Sub txtPeso_neto2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeso_neto2.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.DECIMAL)
    End Sub

    Private Sub txtPeso_salida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_salida.GotFocus
        Call Me.txtPeso_salida.SelectAll()
    End Sub

    Private Sub txtPeso_salida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeso_salida.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.DECIMAL)
    End Sub

    Private Sub txtPrecio_materia_prima_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecio_materia_prima.GotFocus
        Call Me.txtPrecio_materia_prima.SelectAll()
    End Sub

    Private Sub txtPrecio_materia_prima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrecio_materia_prima.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.DECIMAL)
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure. Each failure shows an error
    ''' through oMessageBox, switches TabControl1 to the field's page where needed, puts the focus
    ''' on the field and leaves without touching CANCELADO. Only when every check passes are
    ''' excluded price and cost fields cleared and a warehouse requested.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        '--------------------------------------------------------------------------------------------------------------------
        '   Verificación de datos.
        '--------------------------------------------------------------------------------------------------------------------
        Dim VAR_FECHA As Date
        '
        If Not Date.TryParse(Me.txtFecha.Text, VAR_FECHA) Then
            '
            Call oMessageBox.MostrarError("Fecha inválida.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            ' None of the parsed values are stored. They only drive the checks that follow, and
            ' the form keeps the text in its controls.
            Call Me.txtFecha.Focus()
            '
            Exit Sub
            '
        End If
        '
        ' * * * ---------------------------------------------------------------------------------------------------------------
        Dim NUMERO_BASCULA As Int16
        '
        If Not Int16.TryParse(Me.txtNumero_bascula.Text, NUMERO_BASCULA) Then
            '
            Call oMessageBox.MostrarError("Número de báscula inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            ' NUMERO_BASCULA is an Int16, so values outside -32768 to 32767 fail here;
            ' NUMERO_TIQUE below is an Int32.
            Call Me.txtNumero_bascula.Focus()
            '
            Exit Sub
            '
        End If
        '
        ' * * * ---------------------------------------------------------------------------------------------------------------
        Dim NUMERO_TIQUE As Int32
        '
        If Not Int32.TryParse(Me.txtNumero_tique.Text, NUMERO_TIQUE) Then
            '
            Call oMessageBox.MostrarError("Número de tique inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtNumero_tique.Focus()
            '
            Exit Sub
            '
        End If
        '
        ' * * * ---------------------------------------------------------------------------------------------------------------   
        If Me.txtCodigo.Text = "" Then

            ' An empty code is reported separately from an unknown one. Both return the focus to
            ' txtCodigo without changing the tab page.
            Call oMessageBox.MostrarError("Falta el código de producto.", "MOVIMIENTOS > TIQUES DE BASCULA", "", Nothing)
            Call Me.txtCodigo.Focus()

            Exit Sub

        ElseIf Not oTABLA_ITEMS_VENTA.EXISTE(Me.txtCodigo.Text) Then

            Call oMessageBox.MostrarError("Código de producto inexistente.", "MOVIMIENTOS > TIQUES DE BASCULA", "", Nothing)
            Call Me.txtCodigo.Focus()

            Exit Sub

        End If
        '
        ' * * * ---------------------------------------------------------------------------------------------------------------
        Dim NUMERO_PROVEEDOR As Integer
        '
        If Me.txtTipo_productor.SelectedValue Is Nothing Then
            '
            Call oMessageBox.MostrarError("Indique el tipo de productor.", "MOVIMIENTOS > TIQUES DE BASCULA", "", Nothing)
            ' A supplier type needs a number. A CHACRA type with a blank number only asks for
            ' confirmation, with No as the default button, and continues on Yes. Any other type
            ' may leave the number blank without a prompt.
            Call Me.txtTipo_productor.Focus()
            '
            Exit Sub
            '
        Else
            '
            If CByte(Me.txtTipo_productor.SelectedValue) = TelvoRo.Module2.TiposProductorMateriaPrimaENUM.PROVEEDOR_MATERIA_PRIMA AndAlso Me.txtNumero_proveedor.Text = "" Then
                '
                Call oMessageBox.MostrarError("Indique el Número de proveedor.", "MOVIMIENTOS > TIQUES DE BASCULA", "", Nothing)
                Call Me.txtNumero_proveedor.Focus()
                '
                Exit Sub
                '
            ElseIf CByte(Me.txtTipo_productor.SelectedValue) = TelvoRo.Module2.TiposProductorMateriaPrimaENUM.CHACRA AndAlso Me.txtNumero_proveedor.Text = "" Then
                '
                If MessageBox.Show("No especificó el número de chacra." & vbNewLine & vbNewLine & "Ignoarar y continuar?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    '
                    Call Me.txtNumero_proveedor.Focus()
                    '
                    Exit Sub
                    '
                End If
                '
            End If
            '
        End If
        '
        If Me.txtNumero_proveedor.Text <> "" Then
            '
            If Not Integer.TryParse(Me.txtNumero_proveedor.Text, NUMERO_PROVEEDOR) Then
                '
                Call oMessageBox.MostrarError("Número de proveedor/chacra inválido.", "MOVIMIENTOS > TIQUES DE BASCULA", "", Nothing)
                ' A non-blank number must parse and is then checked against the table for its
                ' type: PROVEEDOR_MATERIA_PRIMA against oTABLA_PROVEEDORES and every other type
                ' against oTABLA_CHACRAS. For example, CHACRA with 15 calls
                ' oTABLA_CHACRAS.EXISTE(15).
                Call Me.txtNumero_proveedor.Focus()
                '
                Exit Sub
                '
            ElseIf CByte(Me.txtTipo_productor.SelectedValue) = TelvoRo.Module2.TiposProductorMateriaPrimaENUM.PROVEEDOR_MATERIA_PRIMA Then
                '
                If Not oTABLA_PROVEEDORES.EXISTE(NUMERO_PROVEEDOR) Then
                    '
                    Call oMessageBox.MostrarError("Número de proveedor inexistente.", "MOVIMIENTOS > TIQUES DE BASCULA", "", Nothing)
                    Call Me.txtNumero_proveedor.Focus()
                    '
                    Exit Sub
                    '
                End If
                '
            ElseIf Not oTABLA_CHACRAS.EXISTE(NUMERO_PROVEEDOR) Then
                '
                Call oMessageBox.MostrarError("Número de chacra inexistente.", "MOVIMIENTOS > TIQUES DE BASCULA", "", Nothing)
                Call Me.txtNumero_proveedor.Focus()
                '
                Exit Sub
                '
            End If
            '
        End If
        '
        ' * * * ---------------------------------------------------------------------------------------------------------------
        If Me.txtConductor.Text.Trim = "" Then
            '
            Me.TabControl1.SelectedIndex = 0
            '
            Call oMessageBox.MostrarError("Identifique el conductor.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            ' The text is trimmed before the comparison, so a driver made only of spaces counts as
            ' empty. The page switch happens before the error so the field is visible when it gets
            ' the focus.
            Call Me.txtConductor.Focus()
            '
            Exit Sub
            '
        End If
        '
        ' * * * ---------------------------------------------------------------------------------------------------------------
  
        Dim PESO_ENTRADA As Decimal

        ' Weights and the waste percentage must parse but are not range-checked, so zero or
        ' negative values pass. Entry data sends the user to page 0 and exit data to page 1.
        If Not Decimal.TryParse(Me.txtPeso_entrada.Text, PESO_ENTRADA) Then
            '
            Me.TabControl1.SelectedIndex = 0
            '
            Call oMessageBox.MostrarError("Peso inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtPeso_entrada.Focus()
            '
            Exit Sub
            '
        End If
        '
        Dim FECHA_ENTRADA As Date
        '
        If Not Date.TryParse(Me.txtFecha_entrada.Text, FECHA_ENTRADA) Then
            '
            Me.TabControl1.SelectedIndex = 0
            '
            Call oMessageBox.MostrarError("Fecha y hora inválida.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtFecha_entrada.Focus()
            '
            Exit Sub
            '
        End If
        '
        Dim PESO_SALIDA As Decimal
        '
        If Not Decimal.TryParse(Me.txtPeso_salida.Text, PESO_SALIDA) Then
            ' 
            Me.TabControl1.SelectedIndex = 1
            '
            Call oMessageBox.MostrarError("Peso inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtPeso_salida.Focus()
            '
            Exit Sub
            '
        End If
        '
        Dim PORCENTAJE_DESPERDICIO As Decimal
        '
        If Not Decimal.TryParse(Me.txtPorcentaje_desperdicio.Text, PORCENTAJE_DESPERDICIO) Then
            '
            Me.TabControl1.SelectedIndex = 1
            '
            Call oMessageBox.MostrarError("% de desperdicio inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtPorcentaje_desperdicio.Focus()
            '
            Exit Sub
            '
        End If
        '
        Dim FECHA_SALIDA As Date
        '
        If Not Date.TryParse(Me.txtFecha_salida.Text, FECHA_SALIDA) Then
            '
            Me.TabControl1.SelectedIndex = 1
            '
            Call oMessageBox.MostrarError("Fecha y hora inválida.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtFecha_salida.Focus()
            '
            Exit Sub
            '
        End If
        '
        Dim PESO_NETO2 As Decimal
        '
        If Not Decimal.TryParse(Me.txtPeso_neto2.Text, PESO_NETO2) Then
            '
            Me.TabControl1.SelectedIndex = 1
            '
            Call oMessageBox.MostrarError("Peso neto inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtPeso_neto2.Focus()
            '
            Exit Sub
            '
        End If
        '
        If Me.txtTipo_precio_materia_prima.SelectedValue Is Nothing Then
            '
            Me.TabControl1.SelectedIndex = 1
            '
            Call oMessageBox.MostrarError("Tipo de cálculo del precio inválido.", "MOVIMIENTOS > TIQUES DE BASCULA" & vbNewLine & "COMADNO: Grabar tique báscula", "", Nothing)
            ' The price type must be chosen before the price rules below, because they convert
            ' SelectedValue with CByte.
            Call Me.txtTipo_precio_materia_prima.Focus()
            '
            Exit Sub
            '
        End If
        '
        Dim PRECIO_MATERIA_PRIMA As Decimal
        '
        If Me.txtPrecio_materia_prima.Text <> "" AndAlso Not Decimal.TryParse(Me.txtPrecio_materia_prima.Text, PRECIO_MATERIA_PRIMA) Then
            '
            Me.TabControl1.SelectedIndex = 1
            '
            Call oMessageBox.MostrarError("Precio de producto inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            ' PRECIO_MATERIA_PRIMA uses Decimal.MinValue to mean no price. A blank box sets it,
            ' parsable text holds the price, and any other text stops here. The checks that follow
            ' pair the price with its date and with the price type.
            Call Me.txtPrecio_materia_prima.Focus()
            '
            Exit Sub
            '
        ElseIf Me.txtPrecio_materia_prima.Text = "" Then
            '
            PRECIO_MATERIA_PRIMA = Decimal.MinValue

        End If
        '
        Dim FECHA_PRECIO_MATERIA_PRIMA As Date
        '
        If PRECIO_MATERIA_PRIMA <> Decimal.MinValue AndAlso Not Date.TryParse(Me.txtFecha_precio_materia_prima.Text, FECHA_PRECIO_MATERIA_PRIMA) Then
            '
            Me.TabControl1.SelectedIndex = 1
            '
            Call oMessageBox.MostrarError("Fecha del precio de producto inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            ' A price needs a parsable date. With no price, the date box must still hold the empty
            ' placeholder "  /  /", otherwise the entry is rejected as a date without a price.
            Call Me.txtFecha_precio_materia_prima.Focus()
            '
            Exit Sub
            '
        ElseIf PRECIO_MATERIA_PRIMA = Decimal.MinValue AndAlso Me.txtFecha_precio_materia_prima.Text <> "  /  /" Then
            '
            Me.TabControl1.SelectedIndex = 1
            '
            Call oMessageBox.MostrarError("Indicó la fecha de precio de producto pero no indicó el precio.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtFecha_precio_materia_prima.Focus()
            '
            Exit Sub
            '
        ElseIf CByte(Me.txtTipo_precio_materia_prima.SelectedValue) = TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.NO_APLICA AndAlso PRECIO_MATERIA_PRIMA <> Decimal.MinValue Then
            '
            Call oMessageBox.MostrarError("Selección del tipo de precio de materia prima y precio incompatibles.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            ' Price type and price must agree: NO_APLICA allows no price, INGRESADO_AL_SCR allows
            ' either, and every other type needs one. For example, PUESTO_EN_SECADERO with a blank
            ' price is rejected, while INGRESADO_AL_SCR with a blank price goes on. Neither of
            ' these two checks changes the tab page.
            Call Me.txtPrecio_materia_prima.Focus()
            '
            Exit Sub
            '
        ElseIf CByte(Me.txtTipo_precio_materia_prima.SelectedValue) <> TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.NO_APLICA And CByte(Me.txtTipo_precio_materia_prima.SelectedValue) <> TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.INGRESADO_AL_SCR AndAlso PRECIO_MATERIA_PRIMA = Decimal.MinValue Then
            '
            Call oMessageBox.MostrarError("Selección del tipo de precio de materia prima y precio incompatibles.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtPrecio_materia_prima.Focus()
            '
            Exit Sub
            '
        End If
        '
        If Me.txtTipo_cosechador.SelectedValue Is Nothing Then
            '
            Me.TabControl1.SelectedIndex = 1
            '
            Call oMessageBox.MostrarError("Tipo de cosechador inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtTipo_cosechador.Focus()
            '
            Exit Sub
            '
        End If
        '
        Dim NUMERO_CUADRILLERO As Integer
        '
        If CByte(Me.txtTipo_cosechador.SelectedValue) = TelvoRo.Module2.TiposCosechadorENUM.CUADRILLERO Then
            '
            If Not Integer.TryParse(Me.txtNumero_cuadrillero.Text, NUMERO_CUADRILLERO) Then
                '
                Me.TabControl1.SelectedIndex = 1
                '
                Call oMessageBox.MostrarError("Número de cuadrillero inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
                ' Only the CUADRILLERO harvester type needs a valid, existing cuadrillero number.
                ' For other types the box is not checked and NUMERO_CUADRILLERO stays 0.
                Call Me.txtNumero_cuadrillero.Focus()
                '
                Exit Sub
                '
            ElseIf Not oTABLA_CUADRILLEROS.EXISTE(NUMERO_CUADRILLERO) Then
                '
                Me.TabControl1.SelectedIndex = 1
                '
                Call oMessageBox.MostrarError("Número de cuadrillero inexistente.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
                Call Me.txtNumero_cuadrillero.Focus()
                '
                Exit Sub
                '
            End If
            '
        End If
        '
        If Me.PARAMETRO_REGISTRO = 0 AndAlso oTIQUES_BASCULA.EXISTE(NUMERO_BASCULA, NUMERO_TIQUE) Then
            '
            Call oMessageBox.MostrarError("Número de tique duplicado.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            ' A new ticket (PARAMETRO_REGISTRO 0) fails if any ticket already has this scale and
            ' number. An edited ticket fails only when that pair belongs to another record:
            ' REGISTRO returns the owning record or 0, so editing record 57 passes on 57 or 0 and
            ' fails on 60.
            Call Me.txtNumero_tique.Focus()
            '
            Exit Sub
            '
        ElseIf Me.PARAMETRO_REGISTRO <> 0 AndAlso oTIQUES_BASCULA.REGISTRO(NUMERO_BASCULA, NUMERO_TIQUE) <> 0 AndAlso oTIQUES_BASCULA.REGISTRO(NUMERO_BASCULA, NUMERO_TIQUE) <> Me.PARAMETRO_REGISTRO Then
            '
            Call oMessageBox.MostrarError("Número de tique duplicado.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
            Call Me.txtNumero_tique.Focus()
            '
            Exit Sub
            '
        End If
        '
        '----------------------------------------------------------------------------------------------------
        '   El sistema requiere que se establezca cual
        '   es el cálculo que se realizó para obtener el precio
        '   puesto en secadero.
        '----------------------------------------------------------------------------------------------------
        If Me.txtTipo_costo_cuadrillero.SelectedValue Is Nothing Then

            ' The cost-type combo must be chosen, because the rules after it and the clearing step
            ' convert its value with CByte.
            Me.TabControl1.SelectedIndex = 2
            Call oMessageBox.MostrarError("Indique el tipo de cálculo de costo de cuadrillero.", "MOVIMIENTOS > TIQUES DE BASCULA" & vbNewLine & "COMANDO: Grabar tique báscula", "", Nothing)
            Call Me.txtTipo_costo_cuadrillero.Focus()

            Exit Sub

        End If
        '
        Dim COSTO_CUADRILLERO As Decimal
        '
        If Me.txtCosto_cuadrillero.Text <> "" Then
            '
            If Not Decimal.TryParse(Me.txtCosto_cuadrillero.Text, COSTO_CUADRILLERO) Then
                '
                Me.TabControl1.SelectedIndex = 2
                '
                Call oMessageBox.MostrarError("Costo unitario de cuadrillero inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
                ' COSTO_CUADRILLERO follows the same Decimal.MinValue convention as the price. A
                ' blank box means no cost, and a parsable cost also requires both the cost date
                ' and its expiry date to parse. The next rule refuses a missing cost only when
                ' four conditions hold together: PUESTO_EN_SECADERO price type, an item flagged by
                ' SELECT_MANTENER_CTACTE_CUADRILLERO, CALCULADO cost type and CUADRILLERO
                ' harvester type.
                Call Me.txtCosto_cuadrillero.Focus()
                '
                Exit Sub
                '
            Else
                '
                Dim FECHA_COSTO_CUADRILLERO As Date
                '
                If Not Date.TryParse(Me.txtFecha_costo_cuadrillero.Text, FECHA_COSTO_CUADRILLERO) Then
                    '
                    Me.TabControl1.SelectedIndex = 2
                    '
                    Call oMessageBox.MostrarError("Fecha de costo unitario de cuadrillero inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
                    Call Me.txtFecha_costo_cuadrillero.Focus()
                    '
                    Exit Sub
                    '
                End If
                '
                Dim FECHA_VENCE_COSTO_CUADRILLERO As Date
                '
                If Not Date.TryParse(Me.txtFecha_vence_costo_cuadrillero.Text, FECHA_VENCE_COSTO_CUADRILLERO) Then
                    '
                    Me.TabControl1.SelectedIndex = 2
                    '
                    Call oMessageBox.MostrarError("Fecha de vencimiento del costo de cuadrillero inválido.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula", "", Nothing)
                    Call Me.txtFecha_vence_costo_cuadrillero.Focus()
                    '
                    Exit Sub
                    '
                End If
                '
            End If
            '
        Else
            '
            COSTO_CUADRILLERO = Decimal.MinValue
            '
        End If
        '
        If CByte(Me.txtTipo_precio_materia_prima.SelectedValue) = TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.PUESTO_EN_SECADERO AndAlso oTABLA_ITEMS_VENTA.SELECT_MANTENER_CTACTE_CUADRILLERO(Me.txtCodigo.Text) AndAlso CByte(Me.txtTipo_costo_cuadrillero.SelectedValue) = TelvoRo.Module2.TiposCostoCuadrilleroENUM.CALCULADO AndAlso CByte(Me.txtTipo_cosechador.SelectedValue) = TelvoRo.Module2.TiposCosechadorENUM.CUADRILLERO AndAlso COSTO_CUADRILLERO = Decimal.MinValue Then
            '
            '-----------------------------------------------------------------------------------------------------------------------------------
            '   El sistema debería tomar el costo de cuadrillero pero ¿ cuanto debe cobrar un transporte externo si se utilizan transportes propios el sistema no tiene porque calcular el costo de flete, se adelanta al SCR ***
            '-----------------------------------------------------------------------------------------------------------------------------------
            Me.TabControl1.SelectedIndex = 2
            '
            Call oMessageBox.MostrarError("El sistema requiere mantener la cuenta corriente del cuadrillero para compra puesta en secadero pero no ha establecido un costo unitario de cosecha.", "MOVIMIENTOS > TIQUES DE BASCULA" & vbNewLine & "COMANDO: Grabar tique báscula", "", Nothing)
            '
            Exit Sub
            '
        End If
        '
        If Me.txtNumero_lote.Text = "" AndAlso oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(Me.txtCodigo.Text) Then

            ' The item code decides the lot rule. When SELECT_STOCK_POR_LOTE is true a lot number
            ' is required, and when it is false a typed lot number is rejected.
            Call oMessageBox.MostrarError("Indique el número de lote.", "MOVIMIENTOS > TIQUES BASCULA > Grabar", "", Nothing)
            Call Me.txtNumero_lote.Focus()

            Exit Sub

        ElseIf Me.txtNumero_lote.Text <> "" AndAlso Not oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE(Me.txtCodigo.Text) Then

            Call oMessageBox.MostrarError("No se debe indicar el número de lote.", "MOVIMIENTOS > TIQUES BASCULA > Grabar", "", Nothing)
            Call Me.txtNumero_lote.Focus()

            Exit Sub

        End If

        ' Every check has passed at this point. For NO_APLICA and INGRESADO_AL_SCR, the price, its
        ' date and the total are reset, together with the cuadrillero cost, its date and its
        ' total, so values typed for those types are discarded.
        If CByte(Me.txtTipo_precio_materia_prima.SelectedValue) = TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.NO_APLICA Or CByte(Me.txtTipo_precio_materia_prima.SelectedValue) = TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.INGRESADO_AL_SCR Then

            Me.txtPrecio_materia_prima.Text = ""
            Me.txtFecha_precio_materia_prima.Text = "  /  /"
            Me.txtImporte_total.Text = Format(0, "###,###,##0.00")
            '
            Me.txtCosto_cuadrillero.Text = ""
            Me.txtFecha_costo_cuadrillero.Text = "  /  /"
            Me.txtImporte_total_cuadrillero.Text = Format(0, "###,###,##0.00")
            '
        End If

        ' The same cost fields are also reset when the cost type is
        ' INCLUIDO_EN_LA_LIQUIDACION_DE_COMPRAS or NO_MANEJADO_POR_EL_SISTEMA, whatever the price
        ' type.
        If CByte(Me.txtTipo_costo_cuadrillero.SelectedValue) = TelvoRo.Module2.TiposCostoCuadrilleroENUM.INCLUIDO_EN_LA_LIQUIDACION_DE_COMPRAS Or CByte(Me.txtTipo_costo_cuadrillero.SelectedValue) = TelvoRo.Module2.TiposCostoCuadrilleroENUM.NO_MANEJADO_POR_EL_SISTEMA Then
            '
            Me.txtCosto_cuadrillero.Text = ""
            Me.txtFecha_costo_cuadrillero.Text = "  /  /"
            Me.txtImporte_total_cuadrillero.Text = Format(0, "###,###,##0.00")
            '
        End If

        '----------------------------------------------------------------------------------------------------
        '   Selección del almacén de stock.
        '----------------------------------------------------------------------------------------------------
        Call oBuscar_almacen.Buscar(Me.NUMERO_ALMACEN)
        ' oBuscar_almacen.Buscar starts from the current NUMERO_ALMACEN and leaves its choice in
        ' NUMERO. A result of 0 means nothing was chosen; the form then stays open with CANCELADO
        ' still True, and the user can press the button again.
        If oBuscar_almacen.NUMERO <> 0 Then
            '
            Me.NUMERO_ALMACEN = oBuscar_almacen.NUMERO
            ' CANCELADO is cleared only on this path, right before Close, so it is False exactly
            ' when all checks passed and a warehouse was chosen.
            Me.CANCELADO = False
            '
            Me.Close()
            '
        End If

    End Sub

    Private Sub txtFecha_precio_materia_prima_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_precio_materia_prima.GotFocus
        Call Me.txtFecha_precio_materia_prima.SelectAll()
    End Sub

    Private Sub txtFecha_precio_materia_prima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_precio_materia_prima.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub

    Private Sub txtNumero_remito_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_remito.GotFocus
        Call Me.txtNumero_remito.SelectAll()
    End Sub

    Private Sub txtNumero_remito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_remito.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.TEXTO)
    End Sub

    Private Sub txtNumero_bascula_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_bascula.GotFocus
        Call Me.txtNumero_bascula.SelectAll()
    End Sub

    Private Sub txtNumero_bascula_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_bascula.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.ENTERO)
    End Sub

    ''' <summary>
    ''' Combo boxes pass only the event to KeyPressed, without a field category.
    ''' </summary>
    Private Sub txtTipo_proveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_productor.KeyPress
        Call KeyPressed(e)
    End Sub

    Private Sub txtTipo_cuadrilla_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_cosechador.KeyPress
        Call KeyPressed(e)
    End Sub

    ''' <summary>
    ''' Shows the name for the typed number, using the table that matches the producer type, and
    ''' blanks the name when the number is unknown. A number that does not parse, or a missing
    ''' producer type, leaves the name as it was.
    ''' </summary>
    Private Sub txtNumero_proveedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_proveedor.LostFocus
        '-------------------------------------------------------------------------------------------------------------------------------------
        Dim NUMERO_INTERNO As Integer
        If Integer.TryParse(Me.txtNumero_proveedor.Text, NUMERO_INTERNO) AndAlso Me.txtTipo_productor.SelectedValue IsNot Nothing Then
            Select Case Me.txtTipo_productor.SelectedValue
                Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.PROVEEDOR_MATERIA_PRIMA
                    If Not oTABLA_PROVEEDORES.EXISTE(NUMERO_INTERNO) Then
                        Me.txtNombre.Text = ""
                    Else
                        Me.txtNombre.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(NUMERO_INTERNO)
                        ' Typing in the number box resets the operator to the blank row through
                        ' txtNumero_proveedor_TextChanged, so the combo is normally still DBNull
                        ' here. When the supplier has exactly one operator record, its type is
                        ' picked automatically, which fills txtNumero_operador through
                        ' txtTipo_operador_SelectedIndexChanged; with zero or several records the
                        ' user chooses.
                        If Me.txtTipo_operador.SelectedValue Is DBNull.Value AndAlso oTABLA_PROVEEDORES_OPERADOR_INYM.SELECT_COUNT(NUMERO_INTERNO) = 1 Then
                            Me.txtTipo_operador.SelectedValue = oTABLA_PROVEEDORES_OPERADOR_INYM.SELECT_TIPO(NUMERO_INTERNO)
                        End If
                    End If
                Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.CHACRA
                    If Not oTABLA_CHACRAS.EXISTE(NUMERO_INTERNO) Then
                        Me.txtNombre.Text = ""
                    Else
                        Me.txtNombre.Text = oTABLA_CHACRAS.SELECT_NOMBRE(NUMERO_INTERNO)
                    End If
            End Select
        End If
        '-------------------------------------------------------------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Opens the search that matches the producer type. The search returns 0 when nothing is
    ''' picked, and because If on an Integer tests for non-zero, 0 leaves the fields unchanged.
    ''' </summary>
    Private Sub cmdBuscarProveedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscarProveedor.Click
        If Me.txtTipo_productor.SelectedValue Is Nothing Then
            Call oMessageBox.MostrarError("No ha indicado un tipo de productor.", "MOVIMIENTOS > TIQUES DE BASCULA > Grabar tique báscula")
            Call Me.txtTipo_productor.Focus()
        Else
            Select Case Me.txtTipo_productor.SelectedValue
                Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.PROVEEDOR_MATERIA_PRIMA
                    Dim NUMERO_INTERNO As Integer = oBuscar_proveedor.Buscar()
                    If NUMERO_INTERNO Then
                        Me.txtNumero_proveedor.Text = NUMERO_INTERNO.ToString
                        Me.txtNombre.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(NUMERO_INTERNO)
                        Call Me.txtNumero_proveedor.Focus()
                        ' Writing the number fires TextChanged, which clears the operator. The Tab
                        ' sent after focusing the box moves the focus on and so runs
                        ' txtNumero_proveedor_LostFocus, which can pick the operator again for a
                        ' supplier with a single one.
                        Call SendKeys.Send("{TAB}")
                    End If
                Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.CHACRA
                    Dim NUMERO_INTERNO As Integer = mBuscar_chacra.BuscarChacra
                    If NUMERO_INTERNO Then
                        Me.txtNumero_proveedor.Text = NUMERO_INTERNO.ToString
                        Me.txtNombre.Text = oTABLA_CHACRAS.SELECT_NOMBRE(NUMERO_INTERNO)
                        Call Me.txtNumero_proveedor.Focus()
                        Call SendKeys.Send("{TAB}")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Pads the scale number to two digits, so 3 becomes 03; text that does not parse is left
    ''' unchanged for cmdGrabar_Click to reject.
    ''' </summary>
    Private Sub txtNumero_bascula_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_bascula.LostFocus
        Dim NUMERO_BASCULA As Integer
        If Integer.TryParse(Me.txtNumero_bascula.Text, NUMERO_BASCULA) Then
            Me.txtNumero_bascula.Text = Format(NUMERO_BASCULA, "00")
        End If
    End Sub

    ''' <summary>
    ''' Pads the ticket number to eight digits, so 123 becomes 00000123, the format Load also uses.
    ''' </summary>
    Private Sub txtNumero_tique_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_tique.LostFocus
        Dim NUMERO_TIQUE As Int32
        If Int32.TryParse(Me.txtNumero_tique.Text, NUMERO_TIQUE) Then
            Me.txtNumero_tique.Text = Format(NUMERO_TIQUE, "00000000")
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the supplier search. A 0 from the search means nothing was
    ''' picked; otherwise the number and name are filled and a Tab moves the focus on, which runs
    ''' txtNumero_cuadrillero_LostFocus.
    ''' </summary>
    Private Sub cmdBuscarCuadrillero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscarCuadrillero.Click
        Dim NUMERO_CUADRILLERO As Integer = mBuscarCuadrillero.BuscarCuadrilleroFacil
        If NUMERO_CUADRILLERO Then
            Me.txtNumero_cuadrillero.Text = NUMERO_CUADRILLERO.ToString
            Me.txtNombre_cuadrillero.Text = oTABLA_CUADRILLEROS.SELECT_NOMBRE(NUMERO_CUADRILLERO)
            Call Me.txtNumero_cuadrillero.Focus()
            Call SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Blanking the number also blanks the name. A number that does not parse or is not found keeps
    ''' whatever name was shown before.
    ''' </summary>
    Private Sub txtNumero_cuadrillero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_cuadrillero.LostFocus
        If Me.txtNumero_cuadrillero.Text <> "" Then
            '------------------------------------------------------------------------------------
            Dim NUMERO_CUADRILLERO As Integer
            If Integer.TryParse(Me.txtNumero_cuadrillero.Text, NUMERO_CUADRILLERO) AndAlso oTABLA_CUADRILLEROS.EXISTE(NUMERO_CUADRILLERO) Then
                Me.txtNombre_cuadrillero.Text = oTABLA_CUADRILLEROS.SELECT_NOMBRE(NUMERO_CUADRILLERO)
            End If
            '------------------------------------------------------------------------------------
        Else
            Me.txtNombre_cuadrillero.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Copies the date picked in dtpFecha into txtFecha as dd/MM/yyyy, then tabs out of the text
    ''' box as the search buttons do.
    ''' </summary>
    Private Sub dtpFecha_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFecha.CloseUp
        Me.txtFecha.Text = Format(Me.dtpFecha.Value, "dd/MM/yyyy")
        Me.txtFecha.Focus()
        Call SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Blanks the total first, so an unparsable price never leaves an old amount on screen. A valid
    ''' price is rewritten with four decimals, 2.5 becoming 2.5000, before TOTALIZA recomputes the
    ''' total.
    ''' </summary>
    Private Sub txtPrecio_materia_prima_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrecio_materia_prima.LostFocus
        '-----------------------------------------------------------------------------------------------------------------------
        Me.txtImporte_total.Text = ""
        '
        Dim PRECIO_MATERIA_PRIMA As Decimal
        If Decimal.TryParse(Me.txtPrecio_materia_prima.Text, PRECIO_MATERIA_PRIMA) Then
            Me.txtPrecio_materia_prima.Text = Format(PRECIO_MATERIA_PRIMA, "###,###,##0.0000")
            '
            Call Me.TOTALIZA()
        End If
        '-----------------------------------------------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Entry and exit weights are only reformatted, because no total depends on them.
    ''' </summary>
    Private Sub txtPeso_entrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_entrada.LostFocus
        '-----------------------------------------------------------------------------------------------------------------------
        Dim PESO_ENTRADA As Decimal
        If Decimal.TryParse(Me.txtPeso_entrada.Text, PESO_ENTRADA) Then
            Me.txtPeso_entrada.Text = Format(PESO_ENTRADA, "###,###,##0.00")
        End If
        '-----------------------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Reformats the net weight and recomputes the price total from it; the cuadrillero total is
    ''' not refreshed here.
    ''' </summary>
    Private Sub txtPeso_neto2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_neto2.LostFocus
        '-----------------------------------------------------------------------------------------------------------------------
        Dim PESO_NETO2 As Decimal
        If Decimal.TryParse(Me.txtPeso_neto2.Text, PESO_NETO2) Then
            Me.txtPeso_neto2.Text = Format(PESO_NETO2, "###,###,##0.00")
            '
            Call Me.TOTALIZA()
        End If
        '-----------------------------------------------------------------------------------------------------------------------
    End Sub
    Private Sub txtPeso_salida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeso_salida.LostFocus
        '-----------------------------------------------------------------------------------------------------------------------
        Dim PESO_SALIDA As Decimal
        If Decimal.TryParse(Me.txtPeso_salida.Text, PESO_SALIDA) Then
            Me.txtPeso_salida.Text = Format(PESO_SALIDA, "###,###,##0.00")
        End If
        '-----------------------------------------------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Moves the focus to the first field of the chosen page. The checks in cmdGrabar_Click set
    ''' SelectedIndex before calling Focus on the failing field, so this handler runs first and the
    ''' explicit Focus then takes over. Selecting page 3 moves no focus from here.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If Me.TabControl1.SelectedIndex = 0 Then
            Me.txtTipo_productor.Focus()
        ElseIf Me.TabControl1.SelectedIndex = 1 Then
            Me.txtFecha_salida.Focus()
        ElseIf Me.TabControl1.SelectedIndex = 2 Then
            Me.txtTipo_costo_cuadrillero.Focus()
        ElseIf Me.TabControl1.SelectedIndex = 4 Then
            Me.txtObservaciones.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes txtImporte_total as net weight times price, so 12,500.00 at 0.3500 gives
    ''' 4,375.00. The total stays blank unless the item code exists and both boxes parse, and the
    ''' net weight box is rewritten in two-decimal format on the way. It is called from Load, the
    ''' price and net weight LostFocus handlers and the harvester type change; the cuadrillero
    ''' amount is left to TOTALIZA_CUADRILLERO.
    ''' </summary>
    Private Sub TOTALIZA()
        '----------------------------------------------------------------------------------------------------
        '   El cálculo se realiza sobre el peso el precio y el costo lo calcula otro procedimiento.
        '----------------------------------------------------------------------------------------------------
        Me.txtImporte_total.Text = ""
        '
        If Me.txtCodigo.Text <> "" AndAlso oTABLA_ITEMS_VENTA.EXISTE(Me.txtCodigo.Text) Then
            Dim PESO_NETO2 As Decimal
            If Decimal.TryParse(Me.txtPeso_neto2.Text, PESO_NETO2) Then
                Me.txtPeso_neto2.Text = Format(PESO_NETO2, "###,###,##0.00")
                '
                Dim PRECIO_MATERIA_PRIMA As Decimal
                If Decimal.TryParse(Me.txtPrecio_materia_prima.Text, PRECIO_MATERIA_PRIMA) Then
                    Me.txtImporte_total.Text = Format(PESO_NETO2 * PRECIO_MATERIA_PRIMA, "###,###,##0.00")
                End If
            End If
        End If
        '----------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Enables the cuadrillero number and search button only for CUADRILLERO and disables them for
    ''' TRANSPORTE; any other type leaves their state unchanged, and a number already typed is not
    ''' cleared.
    ''' </summary>
    Private Sub txtTipo_cosechador_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipo_cosechador.SelectedIndexChanged
        If Not Me.txtTipo_cosechador.SelectedValue Is Nothing Then
            Select Case Me.txtTipo_cosechador.SelectedValue
                Case TelvoRo.Module2.TiposCosechadorENUM.CUADRILLERO
                    Me.txtNumero_cuadrillero.Enabled = True
                    Me.cmdBuscarCuadrillero.Enabled = True
                Case TelvoRo.Module2.TiposCosechadorENUM.TRANSPORTE
                    Me.txtNumero_cuadrillero.Enabled = False
                    Me.cmdBuscarCuadrillero.Enabled = False
            End Select
            Call Me.TOTALIZA()
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------
    Private Sub txtCosto_cuadrillero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCosto_cuadrillero.GotFocus
        Call Me.txtCosto_cuadrillero.SelectAll()
    End Sub
    Private Sub txtCosto_cuadrillero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCosto_cuadrillero.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.DECIMAL)
    End Sub
    Private Sub txtFecha_costo_cuadrillero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_costo_cuadrillero.GotFocus
        Call Me.txtFecha_costo_cuadrillero.SelectAll()
    End Sub
    Private Sub txtFecha_costo_cuadrillero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_costo_cuadrillero.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub
    ''' <summary>
    ''' Trims spaces from the cost box when the cost date loses focus, so a cost made only of spaces
    ''' reaches cmdGrabar_Click as an empty string and counts as no cost.
    ''' </summary>
    Private Sub txtFecha_costo_cuadrillero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_costo_cuadrillero.LostFocus
        Me.txtCosto_cuadrillero.Text = Me.txtCosto_cuadrillero.Text.Trim
    End Sub
    ''' <summary>
    ''' Applies the same calculation to the cuadrillero: net weight times unit cost, so 12,500.00 at
    ''' 0.0800 gives 1,000.00. It does not check the item code and leaves the total blank when
    ''' either value fails to parse.
    ''' </summary>
    Private Sub TOTALIZA_CUADRILLERO()
        Me.txtImporte_total_cuadrillero.Text = ""
        '
        Dim PESO_NETO2 As Decimal
        If Decimal.TryParse(Me.txtPeso_neto2.Text, PESO_NETO2) Then
            Me.txtPeso_neto2.Text = Format(PESO_NETO2, "###,###,##0.00")
            '
            Dim COSTO_CUADRILLERO As Decimal
            If Decimal.TryParse(Me.txtCosto_cuadrillero.Text, COSTO_CUADRILLERO) Then
                Me.txtImporte_total_cuadrillero.Text = Format(PESO_NETO2 * COSTO_CUADRILLERO, "###,###,##0.00")
            End If
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------
    Private Sub txtTipo_productor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipo_productor.SelectedIndexChanged
        ' Relabels the number box for the chosen producer type and empties it, because the same
        ' box holds either a supplier number or a chacra number. Emptying it also fires
        ' txtNumero_proveedor_TextChanged, which resets the operator; any other type leaves the
        ' label and number as they are.
        If Not Me.txtTipo_productor.SelectedValue Is Nothing Then
            Select Case Me.txtTipo_productor.SelectedValue
                Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.PROVEEDOR_MATERIA_PRIMA
                    Me.lblProveedor.Text = "Nº DE PROVEEDOR"
                    Me.txtNumero_proveedor.Text = ""
                Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.CHACRA
                    Me.lblProveedor.Text = "Nº DE CHACRA"
                    Me.txtNumero_proveedor.Text = ""
            End Select
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------
    Private Sub txtCosto_cuadrillero_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCosto_cuadrillero.LostFocus
        ' The cuadrillero total is recomputed only here, after the unit cost is edited.
        Call Me.TOTALIZA_CUADRILLERO()
    End Sub
    '----------------------------------------------------------------------------------------------------
    Private Sub txtTipo_costo_cuadrillero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_costo_cuadrillero.KeyPress
        Call KeyPressed(e)
    End Sub
    '----------------------------------------------------------------------------------------------------
    Private Sub txtFecha_vence_costo_cuadrillero_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha_vence_costo_cuadrillero.GotFocus
        Call Me.txtFecha_vence_costo_cuadrillero.SelectAll()
    End Sub
    Private Sub txtFecha_vence_costo_cuadrillero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_vence_costo_cuadrillero.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub
    '----------------------------------------------------------------------------------------------------
    Private Sub txtTipo_precio_materia_prima_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_precio_materia_prima.KeyPress
        Call KeyPressed(e)
    End Sub
    ''' <summary>
    ''' INGRESADO_AL_SCR and PUESTO_EN_SECADERO enable the price, price date, cost and cost date
    ''' boxes, and NO_APLICA and NO_MANEJADO_POR_EL_SISTEMA disable all four. Disabling keeps the
    ''' text, so cmdGrabar_Click still validates whatever the boxes hold.
    ''' </summary>
    Private Sub txtTipo_precio_materia_prima_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipo_precio_materia_prima.SelectedIndexChanged
        '------------------------------------------------------------------------------------------------------------------------------
        If txtTipo_precio_materia_prima.SelectedValue IsNot Nothing Then
            Select Case Me.txtTipo_precio_materia_prima.SelectedValue
                Case TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.INGRESADO_AL_SCR, TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.PUESTO_EN_SECADERO
                    '---------------------------------------------------------------------------------------
                    Me.txtPrecio_materia_prima.Enabled = True
                    Me.txtFecha_precio_materia_prima.Enabled = True
                    Me.txtCosto_cuadrillero.Enabled = True
                    Me.txtFecha_costo_cuadrillero.Enabled = True
                    '---------------------------------------------------------------------------------------
                Case TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.NO_APLICA, TelvoRo.Module2.TiposPrecioMateriaPrimaENUM.NO_MANEJADO_POR_EL_SISTEMA
                    '---------------------------------------------------------------------------------------
                    Me.txtPrecio_materia_prima.Enabled = False
                    Me.txtFecha_precio_materia_prima.Enabled = False
                    Me.txtCosto_cuadrillero.Enabled = False
                    Me.txtFecha_costo_cuadrillero.Enabled = False
                    '---------------------------------------------------------------------------------------
            End Select
        End If
        '------------------------------------------------------------------------------------------------------------------------------
    End Sub
    '----------------------------------------------------------------------------------------------------
    Private Sub txtTipo_costo_cuadrillero_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipo_costo_cuadrillero.SelectedIndexChanged
        ' CALCULADO enables the cost and cost date boxes, and the other two types disable them.
        ' The price-type handler sets the same two boxes, so whichever handler ran last decides
        ' their state.
        If txtTipo_costo_cuadrillero.SelectedValue IsNot Nothing Then
            Select Case Me.txtTipo_costo_cuadrillero.SelectedValue
                Case TelvoRo.Module2.TiposCostoCuadrilleroENUM.CALCULADO
                    Me.txtCosto_cuadrillero.Enabled = True
                    Me.txtFecha_costo_cuadrillero.Enabled = True
                Case TelvoRo.Module2.TiposCostoCuadrilleroENUM.INCLUIDO_EN_LA_LIQUIDACION_DE_COMPRAS,
                     TelvoRo.Module2.TiposCostoCuadrilleroENUM.NO_MANEJADO_POR_EL_SISTEMA
                    Me.txtCosto_cuadrillero.Enabled = False
                    Me.txtFecha_costo_cuadrillero.Enabled = False
            End Select
        End If
    End Sub
    '----------------------------------------------------------------------------------------------------
    Private Sub txtPorcentaje_desperdicio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorcentaje_desperdicio.GotFocus
        Call Me.txtPorcentaje_desperdicio.SelectAll()
    End Sub
    Private Sub txtPorcentaje_desperdicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorcentaje_desperdicio.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.DECIMAL)
    End Sub
    Private Sub txtPorcentaje_desperdicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorcentaje_desperdicio.LostFocus
        '---------------------------------------------------------------------------------------------------------------------------
        Dim NUMERO As Decimal
        ' Reformats the waste percentage with two decimals, so 5 becomes 5.00; nothing is
        ' recalculated from it.
        If Decimal.TryParse(Me.txtPorcentaje_desperdicio.Text, NUMERO) Then
            Me.txtPorcentaje_desperdicio.Text = Format(NUMERO, "###,###,##0.00")
        End If
        '---------------------------------------------------------------------------------------------------------------------------
    End Sub
    Private Sub txtTipo_operador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_operador.KeyPress
        Call KeyPressed(e)
    End Sub
    Private Sub txtNumero_operador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_operador.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.FECHA)
    End Sub

    Private Sub txtNumero_lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumero_lote.GotFocus
        Call Me.txtNumero_lote.SelectAll()
    End Sub

    Private Sub txtNumero_lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_lote.KeyPress
        Call KeyPressed(e, TelvoRo.mTiposGeneral.KeyPressedENUM.TEXTO)
    End Sub

    Private Sub txtCodigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.GotFocus
        Call Me.txtCodigo.SelectAll()
    End Sub

    Private Sub txtCodigo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyDown
        ' F3 in the code box opens the item search, the same as clicking the search button.
        If e.KeyCode = Keys.F3 Then
            Call Me.cmdBusacarItem_Click(sender, e)
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        Call KeyPressed(e)
    End Sub

    Private Sub cmdBusacarItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBusacarItem.Click
        '----------------------------------------------------------------------------------------------------
        Dim CODIGO_MATERIA_PRIMA As String = oBuscar_materia_prima.Buscar
        ' An empty string from the search means nothing was picked. Otherwise the code is written,
        ' focus returns to the box and a Tab moves it on, which runs txtCodigo_LostFocus to show
        ' the description.
        If CODIGO_MATERIA_PRIMA <> "" Then
            '
            Me.txtCodigo.Text = CODIGO_MATERIA_PRIMA
            Call Me.txtCodigo.Focus()
            '
            Call SendKeys.Send("{TAB}")
            '
        End If
        '----------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Blanks the description first, so an unknown code shows nothing; the description is filled
    ''' only when the code exists in oTABLA_ITEMS_VENTA.
    ''' </summary>
    Private Sub txtCodigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.LostFocus
        '----------------------------------------------------------------------------------------------------
        '   Ubicación de la materia prima y presentación de la descripción.
        '----------------------------------------------------------------------------------------------------
        Me.txtDescripcion.Text = ""
        '
        If oTABLA_ITEMS_VENTA.EXISTE(Me.txtCodigo.Text) AndAlso oTABLA_ITEMS_VENTA.EXISTE(Me.txtCodigo.Text) Then
            Me.txtDescripcion.Text = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(Me.txtCodigo.Text, Nothing)
        End If
        '----------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Any edit to the number, typed or set in code, resets the operator to the blank DBNull row
    ''' and empties the operator number. This is why Load fills the operator fields only after the
    ''' number.
    ''' </summary>
    Private Sub txtNumero_proveedor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero_proveedor.TextChanged
        Me.txtTipo_operador.SelectedValue = DBNull.Value
        Me.txtNumero_operador.Text = ""
    End Sub

    ''' <summary>
    ''' Runs on every operator change, including the reset from txtNumero_proveedor_TextChanged. It
    ''' empties the operator number and refills it from oTABLA_PROVEEDORES_OPERADOR_INYM only when
    ''' the box holds an existing supplier and a real operator type rather than the blank row.
    ''' </summary>
    Private Sub txtTipo_operador_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipo_operador.SelectedIndexChanged
        Me.txtNumero_operador.Text = ""
        Dim NUMERO_PROVEEDOR As Integer
        If Integer.TryParse(Me.txtNumero_proveedor.Text, NUMERO_PROVEEDOR) AndAlso oTABLA_PROVEEDORES.EXISTE(NUMERO_PROVEEDOR) AndAlso Me.txtTipo_operador.SelectedValue IsNot DBNull.Value Then
            ' Integer.Parse cannot fail here, because TryParse on the same text has just
            ' succeeded.
            Me.txtNumero_operador.Text = oTABLA_PROVEEDORES_OPERADOR_INYM.SELECT_NUMERO_OPERADOR(Integer.Parse(Me.txtNumero_proveedor.Text), CByte(Me.txtTipo_operador.SelectedValue))
        End If
    End Sub

End Class
