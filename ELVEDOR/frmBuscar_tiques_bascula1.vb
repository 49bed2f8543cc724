' Collects search filters for weighbridge tickets and turns them into a SQL WHERE fragment for a
' caller that opens this form and reads its two public fields after it closes. The constructor
' fills six combo boxes from lookup tables. cmdAceptar_Click first checks every typed number and
' date, then appends one " AND ..." condition per filled field to SQL_WHERE, and only then clears
' CANCELADO. The conditions name columns of TIQUES_BASCULA, TABLA_PROVEEDORES and
' COMPRAS_FACTURAS, so the caller's query must expose those tables. The lookup buttons and
' LostFocus handlers fill the read-only name boxes beside the producer and cuadrillero numbers.
Imports System.Data.SqlClient
Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

Public Class frmBuscar_tiques_bascula1

    ''' <summary>
    ''' Starts True, and only cmdAceptar_Click sets it to False, just before closing. Closing the
    ''' form any other way, such as Cancelar or the window's close box, therefore reports a
    ''' cancelled search.
    ''' </summary>
    Public CANCELADO As Boolean = True
    ''' <summary>
    ''' Output for the caller: the WHERE conditions joined with AND and without a leading " AND ".
    ''' It is rebuilt from scratch on each Aceptar.
    ''' </summary>
    Public SQL_WHERE As String = ""

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Dim dtConsulta As DataTable
        Dim bsConsulta As BindingSource

        ' REGISTRO_CUIT limits the items to the current registro, and only raw-material items are
        ' loaded. DESCRIPCION is rebuilt as "CODIGO - DESCRIPCION" and the list is sorted on that
        ' text.
        Using eAdapt As New SqlDataAdapter("SELECT CODIGO, CODIGO + ' - ' + DESCRIPCION AS DESCRIPCION FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND ITEM_MATERIA_PRIMA = 1", mDB.CADENA_CONEXION_SQLSERVER)
            dtConsulta = New DataTable

            eAdapt.Fill(dtConsulta)

            bsConsulta = New BindingSource
            bsConsulta.DataSource = dtConsulta
            bsConsulta.Sort = "DESCRIPCION"

            txtCodigo_materia_prima.DisplayMember = "DESCRIPCION"
            txtCodigo_materia_prima.ValueMember = "CODIGO"
            txtCodigo_materia_prima.DataSource = bsConsulta
            txtCodigo_materia_prima.SelectedIndex = -1
        End Using

        Using eAdapt As New SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_PRODUCTOR_MATERIA_PRIMA", mDB.CADENA_CONEXION_SQLSERVER)
            dtConsulta = New DataTable

            eAdapt.Fill(dtConsulta)

            ' Appends an all-null row. Under an ascending sort on TIPO, DBNull sorts ahead of
            ' every value, so this row lands at index 0. Selecting it leaves SelectedValue as
            ' DBNull.Value, which the Aceptar and lookup code treat as "no producer type".
            dtConsulta.Rows.Add(dtConsulta.NewRow)

            bsConsulta = New BindingSource
            bsConsulta.DataSource = dtConsulta
            bsConsulta.Sort = "TIPO"

            txtTipo_productor.DataSource = bsConsulta
            txtTipo_productor.DisplayMember = "DESCRIPCION"
            txtTipo_productor.ValueMember = "TIPO"
            txtTipo_productor.SelectedIndex = 0
        End Using

        Using eAdapt As New SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_COSECHADOR", mDB.CADENA_CONEXION_SQLSERVER)
            dtConsulta = New DataTable

            eAdapt.Fill(dtConsulta)

            bsConsulta = New BindingSource
            bsConsulta.DataSource = dtConsulta
            bsConsulta.Sort = "TIPO"

            txtTipo_cosechador.DisplayMember = "DESCRIPCION"
            txtTipo_cosechador.ValueMember = "TIPO"
            txtTipo_cosechador.DataSource = bsConsulta
            txtTipo_cosechador.SelectedIndex = -1
        End Using

        ' Only document types flagged as usable for suppliers are offered. A blank row is added as
        ' in the producer-type list.
        Using eAdapt As New SqlDataAdapter("SELECT TIPO, DESCRIPCION FROM TIPOS_DOCUMENTO WHERE ADMITE_PROVEEDOR = 1", mDB.CADENA_CONEXION_SQLSERVER)
            dtConsulta = New DataTable

            eAdapt.Fill(dtConsulta)

            dtConsulta.Rows.Add(dtConsulta.NewRow)

            bsConsulta = New BindingSource
            bsConsulta.DataSource = dtConsulta

            txtTipo_documento.DataSource = bsConsulta
            txtTipo_documento.ValueMember = "TIPO"
            txtTipo_documento.DisplayMember = "DESCRIPCION"
            bsConsulta.Sort = "TIPO"

            txtTipo_documento.SelectedIndex = 0
        End Using

        ' Same pattern as the producer types: "TIPO - DESCRIPCION" text, a blank row at the top,
        ' and that blank selected, meaning "no filter".
        Using eAdapt As New SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_PRECIO_MATERIA_PRIMA", mDB.CADENA_CONEXION_SQLSERVER)
            dtConsulta = New DataTable

            eAdapt.Fill(dtConsulta)

            dtConsulta.Rows.Add(dtConsulta.NewRow)

            bsConsulta = New BindingSource
            bsConsulta.DataSource = dtConsulta

            bsConsulta.Sort = "TIPO"

            txtTipo_precio_materia_prima.DisplayMember = "DESCRIPCION"
            txtTipo_precio_materia_prima.ValueMember = "TIPO"
            txtTipo_precio_materia_prima.DataSource = bsConsulta
            txtTipo_precio_materia_prima.SelectedIndex = 0
        End Using

        Using eAdapt As New SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_COSTO_CUADRILLERO", mDB.CADENA_CONEXION_SQLSERVER)
            dtConsulta = New DataTable

            eAdapt.Fill(dtConsulta)

            dtConsulta.Rows.Add(dtConsulta.NewRow)

            bsConsulta = New BindingSource
            bsConsulta.DataSource = dtConsulta

            bsConsulta.Sort = "TIPO"

            txtTipo_costo_cuadrillero.DisplayMember = "DESCRIPCION"
            txtTipo_costo_cuadrillero.ValueMember = "TIPO"
            txtTipo_costo_cuadrillero.DataSource = bsConsulta
            txtTipo_costo_cuadrillero.SelectedIndex = 0
        End Using

    End Sub

    ''' <summary>
    ''' Every numeric box in the form hands its keystrokes to the shared KeyPressed helper with the
    ''' ENTERO mode.
    ''' </summary>
    Private Sub txtNumero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_tique.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)
    End Sub

    ''' <summary>
    ''' F3 in the producer number box opens the same lookup as the search button.
    ''' </summary>
    Private Sub txtNumero_proveedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNumero_proveedor.KeyDown
        If e.KeyCode = Keys.F3 Then
            cmdBuscarProveedor_Click(sender, e)
        End If
    End Sub

    Private Sub txtNumero_proveedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_proveedor.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)
    End Sub

    Private Sub txtNumero_documento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_documento.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)
    End Sub

    Private Sub txtNumero_bascula_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_bascula.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)
    End Sub

    Private Sub txtTipo_documento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_documento.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.TEXTO_SIN_LETRAS)
    End Sub

    ''' <summary>
    ''' Runs in two phases. First, each non-empty numeric box and each date box that differs from
    ''' the mask's blank text "  /  /" is parsed. On the first failure it shows a message, focuses
    ''' the box and exits with SQL_WHERE and CANCELADO untouched. Second, it builds the condition
    ''' string and closes the form.
    ''' </summary>
    Private Sub cmdAceptar_Click(sender As System.Object, e As System.EventArgs) Handles cmdAceptar.Click
        Dim dDesde As DateTime
        Dim dHasta As DateTime
        Dim dDesdeLiq As DateTime
        Dim dHastaLiq As DateTime
        Dim iNumero_cliente As Integer
        Dim iNumero_cuadrillero As Integer
        Dim iNumero_liquidacion1 As Integer
        Dim iNumero_liquidacion2 As Integer
        Dim SQL_WHERE_PAGADO As String
        Dim SQL_WHERE_PAGADO_CUADRILLERO As String

        Dim iNumero_bascula As Short

        ' Parsing as Short rejects numbers outside its range; for example 40000 shows the error
        ' even though it has only digits.
        If txtNumero_bascula.Text <> "" Then
            If Not Short.TryParse(txtNumero_bascula.Text, iNumero_bascula) Then
                MessageBox.Show("Número de punto de venta incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtNumero_bascula.Focus()

                Exit Sub
            End If

        End If

        Dim iNumeroTique As Integer

        If txtNumero_tique.Text <> "" Then
            If Not Integer.TryParse(txtNumero_tique.Text, iNumeroTique) Then
                MessageBox.Show("Número de comprobante incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtNumero_tique.Focus()

                Exit Sub
            End If

        End If

        If txtNumero_proveedor.Text <> "" Then
            If Not Integer.TryParse(txtNumero_proveedor.Text, iNumero_cliente) Then
                MessageBox.Show("Número de cliente incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtNumero_proveedor.Focus()

                Exit Sub
            End If

        End If

        ' "  /  /" is what the masked date box shows when left empty, so only a partly or fully
        ' typed date is checked. The parse follows the current culture's date order.
        If txtFecha_desde.Text <> "  /  /" Then
            If Not DateTime.TryParse(txtFecha_desde.Text, dDesde) Then
                MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtFecha_desde.Focus()

                Exit Sub
            End If

        End If

        If txtFecha_hasta.Text <> "  /  /" Then
            If Not DateTime.TryParse(txtFecha_hasta.Text, dHasta) Then
                MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtFecha_hasta.Focus()

                Exit Sub
            End If

        End If

        If txtFecha_liquidacion_compra_desde.Text <> "  /  /" Then
            If Not DateTime.TryParse(txtFecha_liquidacion_compra_desde.Text, dDesdeLiq) Then
                MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtFecha_liquidacion_compra_desde.Focus()

                Exit Sub
            End If

        End If

        If txtFecha_liquidacion_compra_hasta.Text <> "  /  /" Then
            If Not DateTime.TryParse(txtFecha_liquidacion_compra_hasta.Text, dHastaLiq) Then
                MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtFecha_liquidacion_compra_hasta.Focus()

                Exit Sub
            End If

        End If

        If txtNumero_cuadrillero.Text <> "" Then
            If Not Integer.TryParse(txtNumero_cuadrillero.Text, iNumero_cuadrillero) Then
                MessageBox.Show("Número de cuadrillero incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtNumero_cuadrillero.Focus()

                Exit Sub
            End If

        End If

        ' Cleared first so that the conditions from a previous Aceptar on the same form are not
        ' appended twice.
        SQL_WHERE = ""

        If txtCodigo_materia_prima.SelectedValue IsNot Nothing Then
            ' The code is quoted because it is compared as text, unlike the numeric columns below.
            SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.CODIGO_MATERIA_PRIMA = '" & txtCodigo_materia_prima.SelectedValue.ToString & "'"
        End If

        If txtTipo_productor.SelectedValue IsNot DBNull.Value Then
            SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.TIPO_PRODUCTOR = " & txtTipo_productor.SelectedValue.ToString
        End If

        ' The typed text, already proven to be an Integer, is appended as typed. "007" goes into
        ' the SQL as 007, which the server reads as 7.
        If txtNumero_proveedor.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.NUMERO_PROVEEDOR = " & txtNumero_proveedor.Text

        ' The date is re-parsed and written as a compact yyyyMMdd literal, a form SQL Server reads
        ' the same under any language setting.
        If IsDate(txtFecha_desde.Text) Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.FECHA >= '" & DateTime.Parse(txtFecha_desde.Text).ToString("yyyyMMdd") & "'"
        If IsDate(txtFecha_hasta.Text) Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.FECHA <= '" & DateTime.Parse(txtFecha_hasta.Text).ToString("yyyyMMdd") & "'"

        If txtNumero_bascula.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.NUMERO_BASCULA = " & txtNumero_bascula.Text
        If txtNumero_tique.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.NUMERO_TIQUE = " & txtNumero_tique.Text
        ' The caller gives @CONDUCTOR, @DOMINIO and @DOMINIO_ACOPLADO the typed text between % signs.
        If txtConductor.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.CONDUCTOR LIKE @CONDUCTOR"
        If txtDominio.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.DOMINIO LIKE @DOMINIO"
        If txtDominio_acoplado.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.DOMINIO_ACOPLADO LIKE @DOMINIO_ACOPLADO"

        ' These two conditions filter on the producer's own record, so the caller's query must
        ' include TABLA_PROVEEDORES.
        If txtTipo_documento.SelectedValue IsNot DBNull.Value Then SQL_WHERE = SQL_WHERE & " AND TABLA_PROVEEDORES.TIPO_DOCUMENTO = " & txtTipo_documento.SelectedValue.ToString
        ' Single quotes are doubled so that a quote typed in the box stays part of the string
        ' literal.
        If txtNumero_documento.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TABLA_PROVEEDORES.NUMERO_DOCUMENTO = '" & txtNumero_documento.Text.Replace("'", "''") & "'"

        ' Adds nothing when both boxes are checked. AND binds tighter than OR. With only Anulado
        ' checked the group reads "(ANULADO = 1 AND 1 = 1 OR ANULADO = 0 AND 1 = 0)", which keeps
        ' only annulled tickets. With neither checked both halves are false and no ticket matches.
        If chkAnulado.Checked <> True Or chkActivo.Checked <> True Then
            SQL_WHERE = SQL_WHERE & " AND (TIQUES_BASCULA.ANULADO = 1 AND " & IIf(chkAnulado.Checked, "1 = 1", "1 = 0").ToString & " OR TIQUES_BASCULA.ANULADO = 0 AND " & IIf(chkActivo.Checked, "1 = 1", "1 = 0").ToString & ")"
        End If

        ' These boxes are not checked in the validation phase: text that fails TryParse simply
        ' adds no condition. The zero padding added by the LostFocus handlers is dropped here;
        ' "00012" parses to 12 and is written as 12.
        If Integer.TryParse(txtNumero_liquidacion_compra_numero1.Text, iNumero_liquidacion1) Then SQL_WHERE = SQL_WHERE & " AND COMPRAS_FACTURAS.NUMERO1 = " & iNumero_liquidacion1.ToString
        If Integer.TryParse(txtNumero_liquidacion_compra_numero2.Text, iNumero_liquidacion2) Then SQL_WHERE = SQL_WHERE & " AND COMPRAS_FACTURAS.NUMERO2 = " & iNumero_liquidacion2.ToString
        If txtNumero_liquidacion_compra_letra.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND COMPRAS_FACTURAS.LETRA = '" & txtNumero_liquidacion_compra_letra.Text.Replace("'", "''") & "'"

        ' Reuses the dates parsed during validation, so this only runs with a valid date. These
        ' conditions need COMPRAS_FACTURAS in the caller's query.
        If txtFecha_liquidacion_compra_desde.Text <> "  /  /" Then SQL_WHERE = SQL_WHERE & " AND COMPRAS_FACTURAS.FECHA >= '" & Format(dDesdeLiq, "yyyyMMdd") & "'"
        If txtFecha_liquidacion_compra_hasta.Text <> "  /  /" Then SQL_WHERE = SQL_WHERE & " AND COMPRAS_FACTURAS.FECHA <= '" & Format(dHastaLiq, "yyyyMMdd") & "'"

        ' Only a type actually picked by the user adds this condition, since the list has no blank
        ' row.
        If txtTipo_cosechador.SelectedValue IsNot Nothing Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.TIPO_COSECHADOR = " & txtTipo_cosechador.SelectedValue.ToString
        If txtNumero_cuadrillero.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.NUMERO_CUADRILLERO = " & txtNumero_cuadrillero.Text

        ' Adds nothing while the blank row at index 0 is selected.
        If txtTipo_precio_materia_prima.SelectedValue IsNot DBNull.Value Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.TIPO_PRECIO = " & txtTipo_precio_materia_prima.SelectedValue.ToString

        If txtTipo_costo_cuadrillero.SelectedValue IsNot DBNull.Value Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA.TIPO_COSTO_CUADRILLERO = " & txtTipo_costo_cuadrillero.SelectedValue.ToString

        '-- Pago al productor
        SQL_WHERE_PAGADO = "SELECT * FROM COMPRAS_FACTURAS_TIQUES_BASCULA INNER JOIN COMPRAS_FACTURAS ON COMPRAS_FACTURAS.REGISTRO_CUIT = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT AND COMPRAS_FACTURAS.REGISTRO = COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO WHERE COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND COMPRAS_FACTURAS_TIQUES_BASCULA.REGISTRO_TIQUE_BASCULA = TIQUES_BASCULA.REGISTRO AND COMPRAS_FACTURAS.IMPORTE_PAGADO <> 0"

        ' Correlated subquery: a ticket counts as paid to the producer when it is linked to a
        ' purchase invoice of this registro whose IMPORTE_PAGADO is not zero. Impago alone gives
        ' "(1 = 1 AND NOT EXISTS ... OR 1 = 0 AND EXISTS ...)", i.e. unpaid tickets only. Both
        ' checked keeps every ticket, and neither checked keeps none. This group is added on every
        ' run.
        SQL_WHERE = SQL_WHERE & " AND ("
        SQL_WHERE = SQL_WHERE & IIf(chkImpago.Checked, "1 = 1", "1 = 0").ToString & " AND NOT EXISTS (" & SQL_WHERE_PAGADO & ") OR "
        SQL_WHERE = SQL_WHERE & IIf(chkPagado.Checked, "1 = 1", "1 = 0").ToString & " AND EXISTS (" & SQL_WHERE_PAGADO & ")"
        SQL_WHERE = SQL_WHERE & ")"

        '-- Pago al cuadrillero
        SQL_WHERE_PAGADO_CUADRILLERO = "SELECT * FROM ORDENES_PAGO_TIQUES_BASCULA_CUADRILLEROS WHERE REGISTRO_CUIT = TIQUES_BASCULA.REGISTRO_CUIT AND REGISTRO_TIQUE_BASCULA = TIQUES_BASCULA.REGISTRO"

        ' Any payment-order row linked to the ticket marks it as paid to the cuadrillero, without
        ' looking at an amount. The checkbox logic is the same as for the producer payment.
        SQL_WHERE = SQL_WHERE & " AND ("
        SQL_WHERE = SQL_WHERE & IIf(chkImpagoCuadrillero.Checked, "1 = 1", "1 = 0").ToString & " AND NOT EXISTS (" & SQL_WHERE_PAGADO_CUADRILLERO & ") OR "
        SQL_WHERE = SQL_WHERE & IIf(chkPagadoCuadrillero.Checked, "1 = 1", "1 = 0").ToString & " AND EXISTS (" & SQL_WHERE_PAGADO_CUADRILLERO & ")"
        SQL_WHERE = SQL_WHERE & ")"

        ' Substring(5) removes the five characters of the first " AND ". The two payment groups
        ' above always append text, so the string is not empty at this point.
        If SQL_WHERE <> "" Then
            SQL_WHERE = SQL_WHERE.Substring(5)
        Else
            SQL_WHERE = mCONSTANTES.CONST_FILTRO_NULO
        End If

        ' Reached only after every check has passed and the string is complete. The caller uses
        ' this flag to know that SQL_WHERE is ready to use.
        CANCELADO = False

        Me.Close()

    End Sub

    ''' <summary>
    ''' The producer type decides which lookup opens and which table supplies the name, so a type
    ''' must be chosen first. The lookups return 0 when nothing is picked, and that leaves both
    ''' boxes as they were. Any type other than PROVEEDOR or CHACRA does nothing.
    ''' </summary>
    Private Sub cmdBuscarProveedor_Click(sender As System.Object, e As System.EventArgs) Handles cmdBuscarProveedor.Click
        Dim eTipoProductor As TelvoRo.Module2.TiposProductorMateriaPrimaENUM
        Dim iNumero_proveedor As Integer
        Dim iNumero_chacra As Integer

        If txtTipo_productor.SelectedValue Is DBNull.Value Then
            oMessageBox.MostrarError("Seleccione el tipo de productor.", "MOVIMIENTOS > TIQUES DE BASCULA" & vbNewLine & "COMANDO: Buscar productor.", "", Nothing)
            txtTipo_productor.Focus()

            Exit Sub
        End If

        ' SelectedValue holds the TIPO column value, converted to Byte and then to the enum.
        eTipoProductor = CType(CByte(txtTipo_productor.SelectedValue), TelvoRo.Module2.TiposProductorMateriaPrimaENUM)

        Select Case eTipoProductor
            Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.PROVEEDOR
                iNumero_proveedor = oBuscar_proveedor.Buscar

                If iNumero_proveedor = 0 Then Exit Sub

                txtNumero_proveedor.Text = iNumero_proveedor.ToString
                txtNombre.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(iNumero_proveedor)

                txtNumero_proveedor.Focus()
                ' Moving focus to the number box and sending TAB leaves it again, which raises
                ' txtNumero_proveedor_LostFocus and re-reads the name for the chosen type.
                SendKeys.Send("{TAB}")

            Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.CHACRA
                iNumero_chacra = mBuscar_chacra.BuscarChacra

                If iNumero_chacra = 0 Then Exit Sub

                txtNumero_proveedor.Text = iNumero_chacra.ToString
                txtNombre.Text = oTABLA_CHACRAS.SELECT_NOMBRE(iNumero_chacra)

                txtNumero_proveedor.Focus()
                SendKeys.Send("{TAB}")

        End Select

    End Sub

    ''' <summary>
    ''' Sets the flag explicitly so the caller ignores SQL_WHERE even if an earlier Aceptar had
    ''' failed partway through.
    ''' </summary>
    Private Sub cmdCancelar_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancelar.Click
        CANCELADO = True

        Me.Close()
    End Sub

    ''' <summary>
    ''' The date boxes use the same integer key mode as the numeric boxes; the "/" separators come
    ''' from the mask.
    ''' </summary>
    Private Sub txtFecha_desde_KeyPress1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_desde.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)
    End Sub

    Private Sub txtFecha_hasta_KeyPress1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_hasta.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)
    End Sub

    ''' <summary>
    ''' F12 runs the same validation and build as the Aceptar button.
    ''' </summary>
    Private Sub frmBuscar_ventas_factura1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F12 Then cmdAceptar_Click(sender, e)

    End Sub

    Private Sub txtConductor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtConductor.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Texto_Con_Simbolos)
    End Sub

    Private Sub txtDominio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Texto_Con_Simbolos)
    End Sub

    Private Sub txtDominio_acoplado_GotFocus(sender As Object, e As System.EventArgs) Handles txtDominio_acoplado.GotFocus

    End Sub

    Private Sub txtDominio_acoplado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio_acoplado.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Texto_Con_Simbolos)
    End Sub

    ''' <summary>
    ''' Handles the producer-type combo, despite the handler's name.
    ''' </summary>
    Private Sub txtTipo_proveedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_productor.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.TEXTO_SIN_LETRAS)

    End Sub

    ''' <summary>
    ''' Selecting the whole text on entry lets the next keystrokes replace the old value.
    ''' </summary>
    Private Sub txtNumero_liquidacion_compra_letra_GotFocus(sender As Object, e As System.EventArgs) Handles txtNumero_liquidacion_compra_letra.GotFocus
        txtNumero_liquidacion_compra_letra.SelectAll()

    End Sub

    Private Sub txtNumero_liquidacion_compra_letra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_liquidacion_compra_letra.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.Texto_Con_Simbolos)

    End Sub

    Private Sub txtNumero_liquidacion_compra_numero1_GotFocus(sender As Object, e As System.EventArgs) Handles txtNumero_liquidacion_compra_numero1.GotFocus
        txtNumero_liquidacion_compra_numero1.SelectAll()

    End Sub

    Private Sub txtNumero_liquidacion_compra_numero1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_liquidacion_compra_numero1.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)

    End Sub

    ''' <summary>
    ''' Pads to five digits for display only; for example 12 becomes "00012". Text that does not
    ''' parse is left as typed.
    ''' </summary>
    Private Sub txtNumero_liquidacion_compra_numero1_LostFocus(sender As Object, e As System.EventArgs) Handles txtNumero_liquidacion_compra_numero1.LostFocus
        Dim numero1 As Integer

        If Integer.TryParse(txtNumero_liquidacion_compra_numero1.Text, numero1) Then
            txtNumero_liquidacion_compra_numero1.Text = Format(numero1, "00000")
        End If

    End Sub

    Private Sub txtNumero_liquidacion_compra_numero2_GotFocus(sender As Object, e As System.EventArgs) Handles txtNumero_liquidacion_compra_numero2.GotFocus
        txtNumero_liquidacion_compra_numero2.SelectAll()

    End Sub

    Private Sub txtNumero_liquidacion_compra_numero2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_liquidacion_compra_numero2.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)

    End Sub

    ''' <summary>
    ''' Pads to eight digits for display; for example 123 becomes "00000123".
    ''' </summary>
    Private Sub txtNumero_liquidacion_compra_numero2_LostFocus(sender As Object, e As System.EventArgs) Handles txtNumero_liquidacion_compra_numero2.LostFocus
        Dim numero2 As Integer

        If Integer.TryParse(txtNumero_liquidacion_compra_numero2.Text, numero2) Then
            txtNumero_liquidacion_compra_numero2.Text = Format(numero2, "00000000")
        End If

    End Sub

    Private Sub txtFecha_liquidacion_compra_desde_GotFocus(sender As Object, e As System.EventArgs) Handles txtFecha_liquidacion_compra_desde.GotFocus
        txtFecha_liquidacion_compra_desde.SelectAll()

    End Sub

    Private Sub txtFecha_liquidacion_compra_desde_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_liquidacion_compra_desde.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)

    End Sub

    Private Sub txtFecha_liquidacion_compra_hasta_GotFocus(sender As Object, e As System.EventArgs) Handles txtFecha_liquidacion_compra_hasta.GotFocus
        txtFecha_liquidacion_compra_hasta.SelectAll()

    End Sub

    Private Sub txtFecha_liquidacion_compra_hasta_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_liquidacion_compra_hasta.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)

    End Sub

    Private Sub txtNumero_cuadrillero_GotFocus(sender As Object, e As System.EventArgs) Handles txtNumero_cuadrillero.GotFocus
        txtNumero_cuadrillero.SelectAll()

    End Sub

    Private Sub txtNumero_cuadrillero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_cuadrillero.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.ENTERO)

    End Sub

    ''' <summary>
    ''' The name is filled only when the number parses and the cuadrillero exists. An unknown number
    ''' leaves whatever name was shown before. Clearing the box clears the name.
    ''' </summary>
    Private Sub txtNumero_cuadrillero_LostFocus(sender As Object, e As System.EventArgs) Handles txtNumero_cuadrillero.LostFocus
        Dim i As Integer

        If txtNumero_cuadrillero.Text <> "" Then
            If Integer.TryParse(txtNumero_cuadrillero.Text, i) AndAlso oTABLA_CUADRILLEROS.EXISTE(i) Then
                txtNombre_cuadrillero.Text = oTABLA_CUADRILLEROS.SELECT_NOMBRE(i)
            End If
        Else
            txtNombre_cuadrillero.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' The lookup returns 0 when nothing is picked, and then the boxes are left as they were. The
    ''' TAB after focusing moves on and raises txtNumero_cuadrillero_LostFocus.
    ''' </summary>
    Private Sub cmdBuscarCuadrillero_Click(sender As System.Object, e As System.EventArgs) Handles cmdBuscarCuadrillero.Click
        Dim iNumero_cuadrillero As Integer

        iNumero_cuadrillero = mBuscarCuadrillero.BuscarCuadrilleroFacil

        If iNumero_cuadrillero = 0 Then Exit Sub

        txtNumero_cuadrillero.Text = iNumero_cuadrillero.ToString
        txtNombre_cuadrillero.Text = oTABLA_CUADRILLEROS.SELECT_NOMBRE(iNumero_cuadrillero)

        txtNumero_cuadrillero.Focus()
        SendKeys.Send("{TAB}")

    End Sub

    Private Sub txtCodigo_materia_prima_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo_materia_prima.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.TEXTO_SIN_LETRAS)
    End Sub

    Private Sub txtTipo_cosechador_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_cosechador.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.TEXTO_SIN_LETRAS)
    End Sub

    ''' <summary>
    ''' Rebuilds the name box from the producer type and the typed number. It is cleared in every
    ''' case except a number that parses and exists in the table for that type: providers for
    ''' PROVEEDOR, chacras for CHACRA.
    ''' </summary>
    Private Sub txtNumero_proveedor_LostFocus(sender As Object, e As System.EventArgs) Handles txtNumero_proveedor.LostFocus
        Dim eTipoProveedor As TelvoRo.Module2.TiposProductorMateriaPrimaENUM

        If Me.txtTipo_productor.SelectedValue IsNot DBNull.Value Then
            eTipoProveedor = CType(CByte(Me.txtTipo_productor.SelectedValue), TelvoRo.Module2.TiposProductorMateriaPrimaENUM)

            Select Case eTipoProveedor
                Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.PROVEEDOR
                    Dim iNumero_proveedor As Integer

                    If Integer.TryParse(Me.txtNumero_proveedor.Text, iNumero_proveedor) Then
                        If Not oTABLA_PROVEEDORES.EXISTE(iNumero_proveedor) Then
                            txtNombre.Text = ""

                        Else
                            txtNombre.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(iNumero_proveedor)

                        End If
                    Else
                        txtNombre.Text = ""

                    End If

                Case TelvoRo.Module2.TiposProductorMateriaPrimaENUM.CHACRA
                    Dim iNumero_chacra As Integer

                    If Integer.TryParse(Me.txtNumero_proveedor.Text, iNumero_chacra) Then
                        If Not oTABLA_CHACRAS.EXISTE(iNumero_chacra) Then
                            txtNombre.Text = ""

                        Else
                            txtNombre.Text = oTABLA_CHACRAS.SELECT_NOMBRE(iNumero_chacra)

                        End If
                    Else
                        txtNombre.Text = ""

                    End If

                Case Else
                    txtNombre.Text = ""

            End Select
        Else
            txtNombre.Text = ""

        End If

    End Sub

    Private Sub txtTipo_precio_materia_prima_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_precio_materia_prima.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.TEXTO_SIN_LETRAS)
    End Sub

    Private Sub txtTipo_costo_cuadrillero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipo_costo_cuadrillero.KeyPress
        KeyPressed(e, mTiposGeneral.KeyPressedENUM.TEXTO_SIN_LETRAS)
    End Sub

End Class
