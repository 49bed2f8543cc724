<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMovimientos_tique_compra_pesaje_final
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMovimientos_tique_compra_pesaje_final))
        Me.txtTitulo = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtPeso_salida = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumero_remito = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNumero_cuadrillero = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PanelCargaManual = New System.Windows.Forms.Panel()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.txtDescripcion_producto = New System.Windows.Forms.Label()
        Me.cmdBuscarCuadrillero = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFecha_entrada = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPeso_neto = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPeso_entrada = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.txtNumero_bascula = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtNombre_cuadrillero = New System.Windows.Forms.Label()
        Me.txtTipo_cosechador = New System.Windows.Forms.ComboBox()
        Me.txtRegistro = New System.Windows.Forms.Label()
        Me.txtPorcentaje_desperdicio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPeso_desperdicio = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtTipo_productor = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNombre_proveedor = New System.Windows.Forms.Label()
        Me.cmdBuscarProveedor = New System.Windows.Forms.Button()
        Me.txtNumero_proveedor = New System.Windows.Forms.TextBox()
        Me.lblProveedor = New System.Windows.Forms.Label()
        Me.txtNumero_operador = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTipo_operador = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtNumero_lote = New System.Windows.Forms.TextBox()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelCargaManual.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTitulo
        '
        Me.txtTitulo.BackColor = System.Drawing.Color.DarkSlateGray
        Me.txtTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitulo.ForeColor = System.Drawing.Color.White
        Me.txtTitulo.Location = New System.Drawing.Point(0, 0)
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Size = New System.Drawing.Size(644, 37)
        Me.txtTitulo.TabIndex = 10106
        Me.txtTitulo.Text = "TIQUE BASCULA"
        Me.txtTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 626)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(644, 24)
        Me.StatusStrip1.TabIndex = 10107
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(68, 19)
        Me.ToolStripStatusLabel1.Text = "ESC -> Salir"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(75, 19)
        Me.ToolStripStatusLabel2.Text = "OPERADOR:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.Navy
        Me.Label18.Location = New System.Drawing.Point(14, 128)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 10151
        Me.Label18.Text = "CODIGO"
        '
        'txtPeso_salida
        '
        Me.txtPeso_salida.Location = New System.Drawing.Point(188, 319)
        Me.txtPeso_salida.Name = "txtPeso_salida"
        Me.txtPeso_salida.Size = New System.Drawing.Size(119, 20)
        Me.txtPeso_salida.TabIndex = 4
        Me.txtPeso_salida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(14, 327)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 10155
        Me.Label1.Text = "PESO DE SALIDA"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(376, 326)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 10157
        Me.Label3.Text = "PESO DESPERDICIOS"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(14, 289)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(604, 23)
        Me.Label5.TabIndex = 10159
        Me.Label5.Text = "Datos de salida de báscula"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNumero_remito
        '
        Me.txtNumero_remito.Location = New System.Drawing.Point(188, 377)
        Me.txtNumero_remito.MaxLength = 15
        Me.txtNumero_remito.Name = "txtNumero_remito"
        Me.txtNumero_remito.Size = New System.Drawing.Size(430, 20)
        Me.txtNumero_remito.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(14, 384)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 13)
        Me.Label12.TabIndex = 10171
        Me.Label12.Text = "Nº DE REMITO"
        '
        'txtNumero_cuadrillero
        '
        Me.txtNumero_cuadrillero.Location = New System.Drawing.Point(188, 494)
        Me.txtNumero_cuadrillero.Name = "txtNumero_cuadrillero"
        Me.txtNumero_cuadrillero.Size = New System.Drawing.Size(97, 20)
        Me.txtNumero_cuadrillero.TabIndex = 9
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(14, 498)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(116, 13)
        Me.Label16.TabIndex = 10174
        Me.Label16.Text = "Nº DE CUADRILLERO"
        '
        'PanelCargaManual
        '
        Me.PanelCargaManual.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelCargaManual.BackColor = System.Drawing.SystemColors.Control
        Me.PanelCargaManual.Controls.Add(Me.cmdCancelar)
        Me.PanelCargaManual.Controls.Add(Me.cmdGrabar)
        Me.PanelCargaManual.Location = New System.Drawing.Point(0, 587)
        Me.PanelCargaManual.Name = "PanelCargaManual"
        Me.PanelCargaManual.Size = New System.Drawing.Size(644, 40)
        Me.PanelCargaManual.TabIndex = 10197
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.Location = New System.Drawing.Point(538, 5)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(100, 28)
        Me.cmdCancelar.TabIndex = 105
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrabar.Location = New System.Drawing.Point(433, 5)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(99, 28)
        Me.cmdGrabar.TabIndex = 103
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGrabar.UseVisualStyleBackColor = True
        '
        'txtDescripcion_producto
        '
        Me.txtDescripcion_producto.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion_producto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDescripcion_producto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDescripcion_producto.Location = New System.Drawing.Point(188, 124)
        Me.txtDescripcion_producto.Name = "txtDescripcion_producto"
        Me.txtDescripcion_producto.Size = New System.Drawing.Size(430, 20)
        Me.txtDescripcion_producto.TabIndex = 10198
        Me.txtDescripcion_producto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscarCuadrillero
        '
        Me.cmdBuscarCuadrillero.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarCuadrillero.BackgroundImage = CType(resources.GetObject("cmdBuscarCuadrillero.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarCuadrillero.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarCuadrillero.FlatAppearance.BorderSize = 0
        Me.cmdBuscarCuadrillero.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarCuadrillero.ImageKey = "(ninguno)"
        Me.cmdBuscarCuadrillero.Location = New System.Drawing.Point(291, 495)
        Me.cmdBuscarCuadrillero.Name = "cmdBuscarCuadrillero"
        Me.cmdBuscarCuadrillero.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarCuadrillero.TabIndex = 10176
        Me.cmdBuscarCuadrillero.TabStop = False
        Me.cmdBuscarCuadrillero.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.ForeColor = System.Drawing.Color.Navy
        Me.Label17.Location = New System.Drawing.Point(369, 74)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 13)
        Me.Label17.TabIndex = 10202
        Me.Label17.Text = "Nº DE REGISTRO"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(14, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 10204
        Me.Label6.Text = "FECHA"
        '
        'txtFecha_entrada
        '
        Me.txtFecha_entrada.BackColor = System.Drawing.SystemColors.Control
        Me.txtFecha_entrada.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtFecha_entrada.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtFecha_entrada.Location = New System.Drawing.Point(188, 72)
        Me.txtFecha_entrada.Name = "txtFecha_entrada"
        Me.txtFecha_entrada.Size = New System.Drawing.Size(112, 20)
        Me.txtFecha_entrada.TabIndex = 10205
        Me.txtFecha_entrada.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Location = New System.Drawing.Point(14, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(604, 23)
        Me.Label8.TabIndex = 10206
        Me.Label8.Text = "Datos de entrada"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeso_neto
        '
        Me.txtPeso_neto.BackColor = System.Drawing.Color.White
        Me.txtPeso_neto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPeso_neto.ForeColor = System.Drawing.Color.Black
        Me.txtPeso_neto.Location = New System.Drawing.Point(507, 345)
        Me.txtPeso_neto.Name = "txtPeso_neto"
        Me.txtPeso_neto.Size = New System.Drawing.Size(112, 20)
        Me.txtPeso_neto.TabIndex = 10207
        Me.txtPeso_neto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(14, 153)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 10208
        Me.Label2.Text = "PESO DE ENTRADA"
        '
        'txtPeso_entrada
        '
        Me.txtPeso_entrada.BackColor = System.Drawing.SystemColors.Control
        Me.txtPeso_entrada.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPeso_entrada.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPeso_entrada.Location = New System.Drawing.Point(188, 149)
        Me.txtPeso_entrada.Name = "txtPeso_entrada"
        Me.txtPeso_entrada.Size = New System.Drawing.Size(112, 20)
        Me.txtPeso_entrada.TabIndex = 10209
        Me.txtPeso_entrada.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Location = New System.Drawing.Point(14, 430)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(604, 23)
        Me.Label7.TabIndex = 10210
        Me.Label7.Text = "Tipo de contratación de cuadrilla"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.Navy
        Me.Label9.Location = New System.Drawing.Point(14, 467)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 13)
        Me.Label9.TabIndex = 10212
        Me.Label9.Text = "TIPO COSECHADOR"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Location = New System.Drawing.Point(14, 524)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(604, 23)
        Me.Label24.TabIndex = 10183
        Me.Label24.Text = "Observaciones"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Location = New System.Drawing.Point(14, 552)
        Me.txtObservaciones.MaxLength = 128
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(605, 20)
        Me.txtObservaciones.TabIndex = 10
        '
        'txtNumero_bascula
        '
        Me.txtNumero_bascula.BackColor = System.Drawing.SystemColors.Control
        Me.txtNumero_bascula.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNumero_bascula.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNumero_bascula.Location = New System.Drawing.Point(188, 97)
        Me.txtNumero_bascula.Name = "txtNumero_bascula"
        Me.txtNumero_bascula.Size = New System.Drawing.Size(38, 20)
        Me.txtNumero_bascula.TabIndex = 10214
        Me.txtNumero_bascula.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(14, 101)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 13)
        Me.Label11.TabIndex = 10213
        Me.Label11.Text = "Nº DE BASCULA"
        '
        'txtNombre_cuadrillero
        '
        Me.txtNombre_cuadrillero.BackColor = System.Drawing.Color.White
        Me.txtNombre_cuadrillero.ForeColor = System.Drawing.Color.Black
        Me.txtNombre_cuadrillero.Location = New System.Drawing.Point(327, 493)
        Me.txtNombre_cuadrillero.Name = "txtNombre_cuadrillero"
        Me.txtNombre_cuadrillero.Size = New System.Drawing.Size(291, 20)
        Me.txtNombre_cuadrillero.TabIndex = 10243
        Me.txtNombre_cuadrillero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTipo_cosechador
        '
        Me.txtTipo_cosechador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_cosechador.FormattingEnabled = True
        Me.txtTipo_cosechador.Location = New System.Drawing.Point(187, 461)
        Me.txtTipo_cosechador.Name = "txtTipo_cosechador"
        Me.txtTipo_cosechador.Size = New System.Drawing.Size(431, 21)
        Me.txtTipo_cosechador.TabIndex = 8
        '
        'txtRegistro
        '
        Me.txtRegistro.BackColor = System.Drawing.SystemColors.Control
        Me.txtRegistro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRegistro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtRegistro.Location = New System.Drawing.Point(506, 70)
        Me.txtRegistro.Name = "txtRegistro"
        Me.txtRegistro.Size = New System.Drawing.Size(112, 20)
        Me.txtRegistro.TabIndex = 10244
        Me.txtRegistro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPorcentaje_desperdicio
        '
        Me.txtPorcentaje_desperdicio.Location = New System.Drawing.Point(188, 345)
        Me.txtPorcentaje_desperdicio.Name = "txtPorcentaje_desperdicio"
        Me.txtPorcentaje_desperdicio.Size = New System.Drawing.Size(119, 20)
        Me.txtPorcentaje_desperdicio.TabIndex = 5
        Me.txtPorcentaje_desperdicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(13, 353)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 10246
        Me.Label4.Text = "% DESPERDICIOS"
        '
        'txtPeso_desperdicio
        '
        Me.txtPeso_desperdicio.BackColor = System.Drawing.SystemColors.Control
        Me.txtPeso_desperdicio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPeso_desperdicio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPeso_desperdicio.Location = New System.Drawing.Point(507, 323)
        Me.txtPeso_desperdicio.Name = "txtPeso_desperdicio"
        Me.txtPeso_desperdicio.Size = New System.Drawing.Size(112, 20)
        Me.txtPeso_desperdicio.TabIndex = 10248
        Me.txtPeso_desperdicio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(376, 350)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 13)
        Me.Label13.TabIndex = 10247
        Me.Label13.Text = "PESO NETO"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.ForeColor = System.Drawing.Color.Navy
        Me.Label41.Location = New System.Drawing.Point(14, 408)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(68, 13)
        Me.Label41.TabIndex = 10258
        Me.Label41.Text = "Nº DE LOTE"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Location = New System.Drawing.Point(11, 176)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(603, 23)
        Me.Label10.TabIndex = 10259
        Me.Label10.Text = "Datos del proveedor/chacra"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTipo_productor
        '
        Me.txtTipo_productor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_productor.FormattingEnabled = True
        Me.txtTipo_productor.Location = New System.Drawing.Point(188, 207)
        Me.txtTipo_productor.Name = "txtTipo_productor"
        Me.txtTipo_productor.Size = New System.Drawing.Size(426, 21)
        Me.txtTipo_productor.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(14, 210)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(122, 13)
        Me.Label14.TabIndex = 10261
        Me.Label14.Text = "TIPO DE PRODUCTOR"
        '
        'txtNombre_proveedor
        '
        Me.txtNombre_proveedor.BackColor = System.Drawing.Color.White
        Me.txtNombre_proveedor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre_proveedor.Location = New System.Drawing.Point(300, 234)
        Me.txtNombre_proveedor.Name = "txtNombre_proveedor"
        Me.txtNombre_proveedor.Size = New System.Drawing.Size(314, 20)
        Me.txtNombre_proveedor.TabIndex = 10265
        Me.txtNombre_proveedor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscarProveedor
        '
        Me.cmdBuscarProveedor.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarProveedor.BackgroundImage = CType(resources.GetObject("cmdBuscarProveedor.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarProveedor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarProveedor.FlatAppearance.BorderSize = 0
        Me.cmdBuscarProveedor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarProveedor.ImageKey = "(ninguno)"
        Me.cmdBuscarProveedor.Location = New System.Drawing.Point(274, 235)
        Me.cmdBuscarProveedor.Name = "cmdBuscarProveedor"
        Me.cmdBuscarProveedor.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarProveedor.TabIndex = 10264
        Me.cmdBuscarProveedor.TabStop = False
        Me.cmdBuscarProveedor.UseVisualStyleBackColor = False
        '
        'txtNumero_proveedor
        '
        Me.txtNumero_proveedor.Location = New System.Drawing.Point(188, 234)
        Me.txtNumero_proveedor.Name = "txtNumero_proveedor"
        Me.txtNumero_proveedor.Size = New System.Drawing.Size(80, 20)
        Me.txtNumero_proveedor.TabIndex = 1
        '
        'lblProveedor
        '
        Me.lblProveedor.AutoSize = True
        Me.lblProveedor.BackColor = System.Drawing.Color.Transparent
        Me.lblProveedor.ForeColor = System.Drawing.Color.Navy
        Me.lblProveedor.Location = New System.Drawing.Point(14, 238)
        Me.lblProveedor.Name = "lblProveedor"
        Me.lblProveedor.Size = New System.Drawing.Size(133, 13)
        Me.lblProveedor.TabIndex = 10263
        Me.lblProveedor.Text = "Nº DE PROVEE/CHACRA"
        '
        'txtNumero_operador
        '
        Me.txtNumero_operador.Location = New System.Drawing.Point(518, 260)
        Me.txtNumero_operador.MaxLength = 10
        Me.txtNumero_operador.Name = "txtNumero_operador"
        Me.txtNumero_operador.Size = New System.Drawing.Size(96, 20)
        Me.txtNumero_operador.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(463, 265)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 13)
        Me.Label15.TabIndex = 10269
        Me.Label15.Text = "Nº INYM"
        '
        'txtTipo_operador
        '
        Me.txtTipo_operador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_operador.FormattingEnabled = True
        Me.txtTipo_operador.Location = New System.Drawing.Point(187, 260)
        Me.txtTipo_operador.Name = "txtTipo_operador"
        Me.txtTipo_operador.Size = New System.Drawing.Size(258, 21)
        Me.txtTipo_operador.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.Color.Navy
        Me.Label19.Location = New System.Drawing.Point(14, 263)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(114, 13)
        Me.Label19.TabIndex = 10268
        Me.Label19.Text = "TIPO DE OPERADOR"
        '
        'txtNumero_lote
        '
        Me.txtNumero_lote.Location = New System.Drawing.Point(188, 408)
        Me.txtNumero_lote.MaxLength = 12
        Me.txtNumero_lote.Name = "txtNumero_lote"
        Me.txtNumero_lote.Size = New System.Drawing.Size(119, 20)
        Me.txtNumero_lote.TabIndex = 7
        '
        'frmMovimientos_tique_compra_pesaje_final
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(644, 650)
        Me.Controls.Add(Me.txtNumero_lote)
        Me.Controls.Add(Me.txtNumero_operador)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtTipo_operador)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtNombre_proveedor)
        Me.Controls.Add(Me.cmdBuscarProveedor)
        Me.Controls.Add(Me.txtNumero_proveedor)
        Me.Controls.Add(Me.lblProveedor)
        Me.Controls.Add(Me.txtTipo_productor)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txtPeso_desperdicio)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtPorcentaje_desperdicio)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRegistro)
        Me.Controls.Add(Me.txtTipo_cosechador)
        Me.Controls.Add(Me.txtNombre_cuadrillero)
        Me.Controls.Add(Me.txtNumero_bascula)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtPeso_entrada)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPeso_neto)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFecha_entrada)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtDescripcion_producto)
        Me.Controls.Add(Me.PanelCargaManual)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.cmdBuscarCuadrillero)
        Me.Controls.Add(Me.txtNumero_cuadrillero)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtNumero_remito)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPeso_salida)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMovimientos_tique_compra_pesaje_final"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tique báscula"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelCargaManual.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTitulo As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtPeso_salida As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_remito As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarCuadrillero As System.Windows.Forms.Button
    Friend WithEvents txtNumero_cuadrillero As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents PanelCargaManual As System.Windows.Forms.Panel
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents txtDescripcion_producto As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_entrada As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPeso_neto As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPeso_entrada As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero_bascula As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtNombre_cuadrillero As System.Windows.Forms.Label
    Friend WithEvents txtTipo_cosechador As System.Windows.Forms.ComboBox
    Friend WithEvents txtRegistro As System.Windows.Forms.Label
    Friend WithEvents txtPorcentaje_desperdicio As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPeso_desperdicio As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_productor As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtNombre_proveedor As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarProveedor As System.Windows.Forms.Button
    Friend WithEvents txtNumero_proveedor As System.Windows.Forms.TextBox
    Friend WithEvents lblProveedor As System.Windows.Forms.Label
    Friend WithEvents txtNumero_operador As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_operador As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_lote As System.Windows.Forms.TextBox
End Class
