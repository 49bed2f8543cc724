' Search dialog for internal weighbridge tickets. The constructor fills two combo boxes: raw
' material items for the current REGISTRO_CUIT, and procedence types. Each list gets an extra
' blank row that means "no filter". Accept checks the numeric and date boxes, builds SQL_WHERE as
' conditions joined by AND, clears CANCELADO and closes, leaving both public fields holding the
' result. The procedence number can be picked through a lookup chosen by the selected procedence
' type, and leaving that box refreshes the procedence name.
Imports TelvoRo
Imports TelvoRo.mDB
Imports Fenix_Mensajes_Pantalla_GT
Public Class frmBuscar_tiques_bascula_internos1

  ''' <summary>
  ''' Starts True, so closing the form any way other than Accept still reports a cancel.
  ''' </summary>
  Public CANCELADO As Boolean = True
  ''' <summary>
  ''' Holds the conditions without a leading AND, or CONST_FILTRO_NULO when no filter was given.
  ''' </summary>
  Public SQL_WHERE As String = ""

  Sub New()

    ' Llamada necesaria
    InitializeComponent()

    ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    Using Adap As New SqlClient.SqlDataAdapter("SELECT CODIGO, CODIGO + ' - ' + DESCRIPCION AS DESCRIPCION FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND ITEM_MATERIA_PRIMA = 1", TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      Dim Tabla As New DataTable

      Adap.Fill(Tabla)
      ' The added blank row has a DBNull CODIGO, which cmdAceptar reads as "no raw material
      ' filter".
      Tabla.Rows.Add(Tabla.NewRow)

      Dim bs As New BindingSource
      bs.DataSource = Tabla
      ' DBNull sorts ahead of every value in an ascending sort, so index 0 below selects the blank
      ' row by default.
      bs.Sort = "CODIGO"

      txtCodigo_materia_prima.DisplayMember = "DESCRIPCION"
      txtCodigo_materia_prima.ValueMember = "CODIGO"
      txtCodigo_materia_prima.DataSource = bs
      txtCodigo_materia_prima.SelectedIndex = 0

    End Using

    Using Adap As New SqlClient.SqlDataAdapter("SELECT TIPO, LTRIM(STR(TIPO)) + ' - ' + DESCRIPCION AS DESCRIPCION FROM TIPOS_PROCEDENCIA_TIQUES_BASCULA", TelvoRo.mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      Dim Tabla As New DataTable

      Adap.Fill(Tabla)
      ' Same blank-row arrangement as the raw material list, keyed on TIPO.
      Tabla.Rows.Add(Tabla.NewRow)

      Dim bs As New BindingSource
      bs.DataSource = Tabla
      bs.Sort = "TIPO"

      txtTipo_procedencia.DisplayMember = "DESCRIPCION"
      txtTipo_procedencia.ValueMember = "TIPO"
      txtTipo_procedencia.DataSource = bs
      txtTipo_procedencia.SelectedIndex = 0

    End Using

  End Sub

  '- CONTROLES DE EVENTOS ---------------------------------------------------------------------------

  Private Sub txtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_tique.KeyPress
    KeyPressed(e, 2)
  End Sub

  ''' <summary>
  ''' F3 runs the same lookup as the procedence search button.
  ''' </summary>
  Private Sub txtNumero_procedencia_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumero_procedencia.KeyDown
    If e.KeyCode = Keys.F3 Then
      cmdBuscarProcedenica_Click(sender, e)
    End If
  End Sub
  Private Sub txtNumero_proveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero_procedencia.KeyPress
    KeyPressed(e, 2)
  End Sub

  Private Sub txtNumero_documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    KeyPressed(e, 2)
  End Sub

  Private Sub txtNumero_bascula_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero_bascula.KeyPress
    KeyPressed(e, 2)
  End Sub

  Private Sub txtTipo_documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


    KeyPressed(e, 0)

  End Sub

  Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click

    Dim NumeroFecha_desde, NumeroFecha_hasta As DateTime
    Dim NumeroProveedor As Integer
    Dim NumeroItemMateriaPrima As Short
    Dim NumeroBascula As Integer

    ' These TryParse calls only check that the text fits the type, for example a bascula number of
    ' 40000 fails the 16-bit parse. The raw text, not the parsed value, is what gets appended to
    ' the filter below.
    If txtNumero_bascula.Text <> "" AndAlso Not Int16.TryParse(txtNumero_bascula.Text, NumeroItemMateriaPrima) Then
      MessageBox.Show("Número de punto de venta incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
      txtNumero_bascula.Focus()
      Exit Sub
    End If

    If txtNumero_tique.Text <> "" AndAlso Not Int32.TryParse(txtNumero_tique.Text, NumeroBascula) Then
      MessageBox.Show("Número de comprobante incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
      txtNumero_tique.Focus()
      Exit Sub
    End If

    If txtNumero_procedencia.Text <> "" AndAlso Not Int32.TryParse(txtNumero_procedencia.Text, NumeroProveedor) Then
      MessageBox.Show("Número de cliente incorrecto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
      txtNumero_procedencia.Focus()
      Exit Sub
    End If


    ' The literal "  /  /" counts as an empty date; any other text must parse as a date or the
    ' accept is refused.
    If txtFecha_desde.Text <> "  /  /" AndAlso Not DateTime.TryParse(txtFecha_desde.Text, NumeroFecha_desde) Then

      MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
      txtFecha_desde.Focus()
      Exit Sub

    End If

    If txtFecha_hasta.Text <> "  /  /" AndAlso Not DateTime.TryParse(txtFecha_hasta.Text, NumeroFecha_hasta) Then
      MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
      txtFecha_hasta.Focus()
      Exit Sub
    End If


    ' Rebuilt from scratch; every condition is prefixed with " AND ", and the first prefix is
    ' stripped at the end.
    SQL_WHERE = ""


    ' The blank combo row gives DBNull and adds no condition. The raw material code is quoted as
    ' text, while the procedence type is inserted unquoted as a number.
    If txtCodigo_materia_prima.SelectedValue IsNot DBNull.Value Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.CODIGO_MATERIA_PRIMA = '" & txtCodigo_materia_prima.SelectedValue.ToString & "'"
    If txtTipo_procedencia.SelectedValue IsNot DBNull.Value Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.TIPO_PROCEDENCIA = " & txtTipo_procedencia.SelectedValue.ToString

    If txtNumero_procedencia.Text <> "" Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.NUMERO_PROCEDENCIA = " & txtNumero_procedencia.Text

    ' Dates are written as yyyyMMdd, a form SQL Server reads the same whatever the culture; the
    ' earlier checks already refused unparsable dates.
    If IsDate(txtFecha_desde.Text) Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.FECHA >= '" & Date.Parse(txtFecha_desde.Text).ToString("yyyyMMdd") & "'"
    If IsDate(txtFecha_hasta.Text) Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.FECHA <= '" & Date.Parse(txtFecha_hasta.Text).ToString("yyyyMMdd") & "'"

    If txtNumero_bascula.Text <> "" Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.NUMERO_BASCULA = " & txtNumero_bascula.Text
    If txtNumero_tique.Text <> "" Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.NUMERO_TIQUE = " & txtNumero_tique.Text
    ' The caller gives @CONDUCTOR, @DOMINIO and @DOMINIO_ACOPLADO the typed text between % signs.
    If txtConductor.Text <> "" Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.CONDUCTOR LIKE @CONDUCTOR"
    If txtDominio.Text <> "" Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.DOMINIO LIKE @DOMINIO"
    If txtDominio_acoplado.Text <> "" Then SQL_WHERE &= " AND TIQUES_BASCULA_INTERNOS.DOMINIO_ACOPLADO LIKE @DOMINIO_ACOPLADO"

    ' Substring(5) drops the leading " AND " (space, A, N, D, space), so " AND X = 1" becomes "X =
    ' 1".
    If SQL_WHERE <> "" Then SQL_WHERE = SQL_WHERE.Substring(5) Else SQL_WHERE = TelvoRo.mCONSTANTES.CONST_FILTRO_NULO

    ' The only place CANCELADO becomes False, and only after every check above has passed.
    CANCELADO = False
    Me.Close()

  End Sub

  Private Sub cmdBuscarProcedenica_Click(sender As System.Object, e As EventArgs) Handles cmdBuscarProcedencia.Click

    ' A procedence type is required because it decides which lookup to open; the blank row gives
    ' DBNull.
    If txtTipo_procedencia.SelectedValue Is Nothing OrElse txtTipo_procedencia.SelectedValue Is DBNull.Value Then
      oMessageBox.MostrarError("Seleccione la procedencia.", "MOVIMIENTOS > PESAJE FINAL > PESAJE FINAL", , Me)
      txtTipo_procedencia.Focus()
      Exit Sub
    End If

    ' The selected TIPO is cast to the enum; a type matching neither case opens no lookup but
    ' still reaches the focus and Tab below.
    Select Case CType(txtTipo_procedencia.SelectedValue, TiposProcedenciaTiqueBasculaENUM)

      Case TiposProcedenciaTiqueBasculaENUM.Proveedor

        oBuscar_proveedor.Buscar()

        ' A NUMERO of 0 is treated as no pick, and the box keeps its current text.
        If oBuscar_proveedor.NUMERO = 0 Then
          txtNumero_procedencia.Focus()
        Else
          txtNumero_procedencia.Text = oBuscar_proveedor.NUMERO.ToString
          txtNombre_procedencia.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(oBuscar_proveedor.NUMERO)
        End If

      Case TiposProcedenciaTiqueBasculaENUM.Almacen

        oBuscar_almacen.Buscar()

        If oBuscar_almacen.NUMERO = 0 Then
          txtNumero_procedencia.Focus()
        Else
          txtNumero_procedencia.Text = oBuscar_almacen.NUMERO.ToString
          txtNombre_procedencia.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(oBuscar_almacen.NUMERO)
        End If

    End Select

    txtNumero_procedencia.Focus()
    ' Tab moves focus out of the number box, which runs txtNumero_procedencia_LostFocus and
    ' reloads the name from the typed number.
    SendKeys.Send("{TAB}")

  End Sub

  Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
    CANCELADO = True
    Me.Close()
  End Sub

  Private Sub txtFecha_desde_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles txtFecha_desde.KeyPress
    KeyPressed(e, 2)
  End Sub

  Private Sub txtFecha_hasta_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles txtFecha_hasta.KeyPress
    KeyPressed(e, 2)
  End Sub

  ''' <summary>
  ''' F12 runs the same checks and accept path as the Accept button.
  ''' </summary>
  Private Sub frmBuscar_ventas_factura1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    If e.KeyCode = Keys.F12 Then
      cmdAceptar_Click(sender, e)
    End If
  End Sub

  Private Sub txtConductor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtConductor.KeyPress
    KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
  End Sub

  Private Sub txtDominio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDominio.KeyPress
    KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
  End Sub

  Private Sub txtDominio_acoplado_GotFocus(sender As Object, e As EventArgs) Handles txtDominio_acoplado.GotFocus

  End Sub

  Private Sub txtDominio_acoplado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDominio_acoplado.KeyPress
    KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfanumerico)
  End Sub

  Private Sub txtCodigo_materia_prima_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo_materia_prima.KeyPress
    KeyPressed(e, mTiposGeneral.KeyPressedENUM.Alfabetico)
  End Sub

  ''' <summary>
  ''' Clearing the name first ensures blank, non-numeric or unknown numbers never leave a stale name
  ''' showing.
  ''' </summary>
  Private Sub txtNumero_procedencia_LostFocus(sender As Object, e As EventArgs) Handles txtNumero_procedencia.LostFocus

    txtNombre_procedencia.Text = ""

    Dim Numero As Integer

    If txtTipo_procedencia.SelectedValue Is Nothing OrElse txtTipo_procedencia.SelectedValue Is DBNull.Value OrElse Not Integer.TryParse(txtNumero_procedencia.Text, Numero) Then Exit Sub

    Select Case CType(txtTipo_procedencia.SelectedValue, TiposProcedenciaTiqueBasculaENUM)

      Case TiposProcedenciaTiqueBasculaENUM.Proveedor

        If oTABLA_PROVEEDORES.EXISTE(Numero) Then
          txtNombre_procedencia.Text = oTABLA_PROVEEDORES.SELECT_NOMBRE(Numero)
        Else
          txtNombre_procedencia.Text = ""
        End If

      Case TiposProcedenciaTiqueBasculaENUM.Almacen

        ' Numbers at or above Int16.MaxValue (32767) skip the warehouse check, so 40000 leaves the
        ' name blank.
        If Numero >= Int16.MaxValue Then Exit Sub

        If oTABLA_ALMACENES.EXISTE(Numero) Then
          txtNombre_procedencia.Text = oTABLA_ALMACENES.SELECT_DESCRIPCION(Numero)
        Else
          txtNombre_procedencia.Text = ""
        End If

    End Select

  End Sub
End Class
