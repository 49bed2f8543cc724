<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMovimientos_tiques_internos_pesaje_final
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMovimientos_tiques_internos_pesaje_final))
        Me.txtTitulo = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtCodigo_materia_prima = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtPeso_final = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNumero_remito = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PanelCargaManual = New System.Windows.Forms.Panel()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.txtDescripcion_producto = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFecha_entrada = New System.Windows.Forms.Label()
        Me.txtPeso_neto = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPeso_inicial = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.txtNumero_bascula = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtRegistro = New System.Windows.Forms.Label()
        Me.txtPorcentaje_desperdicio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPeso_desperdicio = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtNombre_procedencia = New System.Windows.Forms.Label()
        Me.cmdBuscar_procedencia = New System.Windows.Forms.Button()
        Me.txtNumero_procedencia = New System.Windows.Forms.TextBox()
        Me.txtLabel_procedencia = New System.Windows.Forms.Label()
        Me.txtNombre_destino = New System.Windows.Forms.Label()
        Me.cmdBuscarDestino = New System.Windows.Forms.Button()
        Me.txtNumero_destino = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTipo_procedencia = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtTipo_destino = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNombre_proveedor_stock = New System.Windows.Forms.Label()
        Me.cmdBuscarProveedorStock = New System.Windows.Forms.Button()
        Me.txtNumero_proveedor_stock = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtNumero_lote = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCodigo_materia_prima_destino = New System.Windows.Forms.TextBox()
        Me.cmdBuscarCodigoDestino = New System.Windows.Forms.Button()
        Me.txtDescripcion_materia_prima_destino = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmdMateriaPrimaPropia = New System.Windows.Forms.Button()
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
        Me.txtTitulo.Size = New System.Drawing.Size(702, 37)
        Me.txtTitulo.TabIndex = 10106
        Me.txtTitulo.Text = "PESAJE INTERNO"
        Me.txtTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.txtCodigo_materia_prima})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 623)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(702, 24)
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
        'txtCodigo_materia_prima
        '
        Me.txtCodigo_materia_prima.Name = "txtCodigo_materia_prima"
        Me.txtCodigo_materia_prima.Size = New System.Drawing.Size(141, 19)
        Me.txtCodigo_materia_prima.Text = "txtCodigo_materia_prima"
        Me.txtCodigo_materia_prima.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.Navy
        Me.Label18.Location = New System.Drawing.Point(13, 99)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 10151
        Me.Label18.Text = "CODIGO"
        '
        'txtPeso_final
        '
        Me.txtPeso_final.Location = New System.Drawing.Point(136, 176)
        Me.txtPeso_final.Name = "txtPeso_final"
        Me.txtPeso_final.Size = New System.Drawing.Size(119, 20)
        Me.txtPeso_final.TabIndex = 10
        Me.txtPeso_final.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(13, 184)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 10155
        Me.Label1.Text = "PESAJE FINAL"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(455, 181)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 10157
        Me.Label3.Text = "PESO DESPERDICIOS"
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Location = New System.Drawing.Point(13, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(684, 23)
        Me.Label5.TabIndex = 10159
        Me.Label5.Text = "Datos de salida de báscula"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNumero_remito
        '
        Me.txtNumero_remito.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumero_remito.Location = New System.Drawing.Point(136, 229)
        Me.txtNumero_remito.MaxLength = 15
        Me.txtNumero_remito.Name = "txtNumero_remito"
        Me.txtNumero_remito.Size = New System.Drawing.Size(562, 20)
        Me.txtNumero_remito.TabIndex = 30
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(13, 236)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 13)
        Me.Label12.TabIndex = 10171
        Me.Label12.Text = "Nº DE REMITO"
        '
        'PanelCargaManual
        '
        Me.PanelCargaManual.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelCargaManual.BackColor = System.Drawing.SystemColors.Control
        Me.PanelCargaManual.Controls.Add(Me.cmdCancelar)
        Me.PanelCargaManual.Controls.Add(Me.cmdGrabar)
        Me.PanelCargaManual.Location = New System.Drawing.Point(0, 584)
        Me.PanelCargaManual.Name = "PanelCargaManual"
        Me.PanelCargaManual.Size = New System.Drawing.Size(702, 40)
        Me.PanelCargaManual.TabIndex = 10197
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.Location = New System.Drawing.Point(596, 5)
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
        Me.cmdGrabar.Location = New System.Drawing.Point(491, 5)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(99, 28)
        Me.cmdGrabar.TabIndex = 103
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdGrabar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGrabar.UseVisualStyleBackColor = True
        '
        'txtDescripcion_producto
        '
        Me.txtDescripcion_producto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescripcion_producto.BackColor = System.Drawing.SystemColors.Control
        Me.txtDescripcion_producto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDescripcion_producto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDescripcion_producto.Location = New System.Drawing.Point(138, 95)
        Me.txtDescripcion_producto.Name = "txtDescripcion_producto"
        Me.txtDescripcion_producto.Size = New System.Drawing.Size(560, 20)
        Me.txtDescripcion_producto.TabIndex = 10198
        Me.txtDescripcion_producto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.ForeColor = System.Drawing.Color.Navy
        Me.Label17.Location = New System.Drawing.Point(454, 48)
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
        Me.Label6.Location = New System.Drawing.Point(13, 48)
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
        Me.txtFecha_entrada.Location = New System.Drawing.Point(138, 44)
        Me.txtFecha_entrada.Name = "txtFecha_entrada"
        Me.txtFecha_entrada.Size = New System.Drawing.Size(112, 20)
        Me.txtFecha_entrada.TabIndex = 10205
        Me.txtFecha_entrada.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeso_neto
        '
        Me.txtPeso_neto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPeso_neto.BackColor = System.Drawing.Color.White
        Me.txtPeso_neto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPeso_neto.ForeColor = System.Drawing.Color.Black
        Me.txtPeso_neto.Location = New System.Drawing.Point(586, 200)
        Me.txtPeso_neto.Name = "txtPeso_neto"
        Me.txtPeso_neto.Size = New System.Drawing.Size(112, 20)
        Me.txtPeso_neto.TabIndex = 10207
        Me.txtPeso_neto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(13, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 10208
        Me.Label2.Text = "PRIMER PESAJE"
        '
        'txtPeso_inicial
        '
        Me.txtPeso_inicial.BackColor = System.Drawing.SystemColors.Control
        Me.txtPeso_inicial.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPeso_inicial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPeso_inicial.Location = New System.Drawing.Point(138, 120)
        Me.txtPeso_inicial.Name = "txtPeso_inicial"
        Me.txtPeso_inicial.Size = New System.Drawing.Size(112, 20)
        Me.txtPeso_inicial.TabIndex = 10209
        Me.txtPeso_inicial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtObservaciones
        '
        Me.txtObservaciones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObservaciones.Location = New System.Drawing.Point(136, 555)
        Me.txtObservaciones.MaxLength = 128
        Me.txtObservaciones.Name = "txtObservaciones"
        Me.txtObservaciones.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservaciones.Size = New System.Drawing.Size(559, 20)
        Me.txtObservaciones.TabIndex = 110
        '
        'txtNumero_bascula
        '
        Me.txtNumero_bascula.BackColor = System.Drawing.SystemColors.Control
        Me.txtNumero_bascula.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNumero_bascula.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNumero_bascula.Location = New System.Drawing.Point(138, 69)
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
        Me.Label11.Location = New System.Drawing.Point(13, 73)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 13)
        Me.Label11.TabIndex = 10213
        Me.Label11.Text = "Nº DE BASCULA"
        '
        'txtRegistro
        '
        Me.txtRegistro.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegistro.BackColor = System.Drawing.SystemColors.Control
        Me.txtRegistro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRegistro.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtRegistro.Location = New System.Drawing.Point(586, 44)
        Me.txtRegistro.Name = "txtRegistro"
        Me.txtRegistro.Size = New System.Drawing.Size(112, 20)
        Me.txtRegistro.TabIndex = 10244
        Me.txtRegistro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPorcentaje_desperdicio
        '
        Me.txtPorcentaje_desperdicio.Location = New System.Drawing.Point(136, 202)
        Me.txtPorcentaje_desperdicio.Name = "txtPorcentaje_desperdicio"
        Me.txtPorcentaje_desperdicio.Size = New System.Drawing.Size(119, 20)
        Me.txtPorcentaje_desperdicio.TabIndex = 20
        Me.txtPorcentaje_desperdicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(13, 210)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 10246
        Me.Label4.Text = "% DESPERDICIOS"
        '
        'txtPeso_desperdicio
        '
        Me.txtPeso_desperdicio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPeso_desperdicio.BackColor = System.Drawing.SystemColors.Control
        Me.txtPeso_desperdicio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPeso_desperdicio.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPeso_desperdicio.Location = New System.Drawing.Point(586, 178)
        Me.txtPeso_desperdicio.Name = "txtPeso_desperdicio"
        Me.txtPeso_desperdicio.Size = New System.Drawing.Size(112, 20)
        Me.txtPeso_desperdicio.TabIndex = 10248
        Me.txtPeso_desperdicio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(455, 205)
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
        Me.Label41.Location = New System.Drawing.Point(13, 382)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(68, 13)
        Me.Label41.TabIndex = 10258
        Me.Label41.Text = "Nº DE LOTE"
        '
        'txtNombre_procedencia
        '
        Me.txtNombre_procedencia.BackColor = System.Drawing.Color.White
        Me.txtNombre_procedencia.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre_procedencia.Location = New System.Drawing.Point(247, 318)
        Me.txtNombre_procedencia.Name = "txtNombre_procedencia"
        Me.txtNombre_procedencia.Size = New System.Drawing.Size(326, 20)
        Me.txtNombre_procedencia.TabIndex = 10263
        Me.txtNombre_procedencia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscar_procedencia
        '
        Me.cmdBuscar_procedencia.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar_procedencia.BackgroundImage = CType(resources.GetObject("cmdBuscar_procedencia.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscar_procedencia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscar_procedencia.FlatAppearance.BorderSize = 0
        Me.cmdBuscar_procedencia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscar_procedencia.ImageKey = "(ninguno)"
        Me.cmdBuscar_procedencia.Location = New System.Drawing.Point(221, 316)
        Me.cmdBuscar_procedencia.Name = "cmdBuscar_procedencia"
        Me.cmdBuscar_procedencia.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscar_procedencia.TabIndex = 10262
        Me.cmdBuscar_procedencia.TabStop = False
        Me.cmdBuscar_procedencia.UseVisualStyleBackColor = False
        '
        'txtNumero_procedencia
        '
        Me.txtNumero_procedencia.Location = New System.Drawing.Point(136, 316)
        Me.txtNumero_procedencia.Name = "txtNumero_procedencia"
        Me.txtNumero_procedencia.Size = New System.Drawing.Size(79, 20)
        Me.txtNumero_procedencia.TabIndex = 50
        '
        'txtLabel_procedencia
        '
        Me.txtLabel_procedencia.AutoSize = True
        Me.txtLabel_procedencia.BackColor = System.Drawing.Color.Transparent
        Me.txtLabel_procedencia.ForeColor = System.Drawing.Color.Navy
        Me.txtLabel_procedencia.Location = New System.Drawing.Point(13, 316)
        Me.txtLabel_procedencia.Name = "txtLabel_procedencia"
        Me.txtLabel_procedencia.Size = New System.Drawing.Size(99, 13)
        Me.txtLabel_procedencia.TabIndex = 10261
        Me.txtLabel_procedencia.Text = "Nº PROCEDENCIA"
        '
        'txtNombre_destino
        '
        Me.txtNombre_destino.BackColor = System.Drawing.Color.White
        Me.txtNombre_destino.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre_destino.Location = New System.Drawing.Point(257, 498)
        Me.txtNombre_destino.Name = "txtNombre_destino"
        Me.txtNombre_destino.Size = New System.Drawing.Size(199, 20)
        Me.txtNombre_destino.TabIndex = 10268
        Me.txtNombre_destino.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscarDestino
        '
        Me.cmdBuscarDestino.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarDestino.BackgroundImage = CType(resources.GetObject("cmdBuscarDestino.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarDestino.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarDestino.FlatAppearance.BorderSize = 0
        Me.cmdBuscarDestino.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarDestino.ImageKey = "(ninguno)"
        Me.cmdBuscarDestino.Location = New System.Drawing.Point(221, 496)
        Me.cmdBuscarDestino.Name = "cmdBuscarDestino"
        Me.cmdBuscarDestino.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarDestino.TabIndex = 10267
        Me.cmdBuscarDestino.TabStop = False
        Me.cmdBuscarDestino.UseVisualStyleBackColor = False
        '
        'txtNumero_destino
        '
        Me.txtNumero_destino.Location = New System.Drawing.Point(136, 496)
        Me.txtNumero_destino.Name = "txtNumero_destino"
        Me.txtNumero_destino.Size = New System.Drawing.Size(79, 20)
        Me.txtNumero_destino.TabIndex = 90
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(13, 499)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 13)
        Me.Label10.TabIndex = 10266
        Me.Label10.Text = "Nº ALMACEN/CTE"
        '
        'Label15
        '
        Me.Label15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Location = New System.Drawing.Point(13, 257)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(684, 23)
        Me.Label15.TabIndex = 10271
        Me.Label15.Text = "Procedencia"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTipo_procedencia
        '
        Me.txtTipo_procedencia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTipo_procedencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_procedencia.FormattingEnabled = True
        Me.txtTipo_procedencia.Location = New System.Drawing.Point(136, 286)
        Me.txtTipo_procedencia.Name = "txtTipo_procedencia"
        Me.txtTipo_procedencia.Size = New System.Drawing.Size(561, 21)
        Me.txtTipo_procedencia.TabIndex = 40
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.Color.Navy
        Me.Label19.Location = New System.Drawing.Point(13, 290)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(84, 13)
        Me.Label19.TabIndex = 10273
        Me.Label19.Text = "PROCEDENCIA"
        '
        'Label20
        '
        Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Location = New System.Drawing.Point(13, 437)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(682, 23)
        Me.Label20.TabIndex = 10275
        Me.Label20.Text = "Destino de la materia prima"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTipo_destino
        '
        Me.txtTipo_destino.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTipo_destino.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipo_destino.FormattingEnabled = True
        Me.txtTipo_destino.Location = New System.Drawing.Point(136, 469)
        Me.txtTipo_destino.Name = "txtTipo_destino"
        Me.txtTipo_destino.Size = New System.Drawing.Size(320, 21)
        Me.txtTipo_destino.TabIndex = 80
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(13, 473)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 10277
        Me.Label7.Text = "TIPO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.Navy
        Me.Label9.Location = New System.Drawing.Point(13, 558)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 13)
        Me.Label9.TabIndex = 10278
        Me.Label9.Text = "OBSERVACIONES"
        '
        'Label14
        '
        Me.Label14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Location = New System.Drawing.Point(13, 345)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(682, 23)
        Me.Label14.TabIndex = 10279
        Me.Label14.Text = "Control stock"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNombre_proveedor_stock
        '
        Me.txtNombre_proveedor_stock.BackColor = System.Drawing.Color.White
        Me.txtNombre_proveedor_stock.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtNombre_proveedor_stock.Location = New System.Drawing.Point(269, 401)
        Me.txtNombre_proveedor_stock.Name = "txtNombre_proveedor_stock"
        Me.txtNombre_proveedor_stock.Size = New System.Drawing.Size(284, 20)
        Me.txtNombre_proveedor_stock.TabIndex = 10294
        Me.txtNombre_proveedor_stock.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBuscarProveedorStock
        '
        Me.cmdBuscarProveedorStock.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarProveedorStock.BackgroundImage = CType(resources.GetObject("cmdBuscarProveedorStock.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarProveedorStock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarProveedorStock.FlatAppearance.BorderSize = 0
        Me.cmdBuscarProveedorStock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarProveedorStock.ImageKey = "(ninguno)"
        Me.cmdBuscarProveedorStock.Location = New System.Drawing.Point(228, 403)
        Me.cmdBuscarProveedorStock.Name = "cmdBuscarProveedorStock"
        Me.cmdBuscarProveedorStock.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarProveedorStock.TabIndex = 10293
        Me.cmdBuscarProveedorStock.TabStop = False
        Me.cmdBuscarProveedorStock.UseVisualStyleBackColor = False
        '
        'txtNumero_proveedor_stock
        '
        Me.txtNumero_proveedor_stock.Location = New System.Drawing.Point(136, 403)
        Me.txtNumero_proveedor_stock.Name = "txtNumero_proveedor_stock"
        Me.txtNumero_proveedor_stock.Size = New System.Drawing.Size(83, 20)
        Me.txtNumero_proveedor_stock.TabIndex = 70
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ForeColor = System.Drawing.Color.Navy
        Me.Label23.Location = New System.Drawing.Point(13, 406)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(108, 13)
        Me.Label23.TabIndex = 10292
        Me.Label23.Text = "Nº DE PROVEEDOR"
        '
        'txtNumero_lote
        '
        Me.txtNumero_lote.Location = New System.Drawing.Point(136, 377)
        Me.txtNumero_lote.MaxLength = 12
        Me.txtNumero_lote.Name = "txtNumero_lote"
        Me.txtNumero_lote.Size = New System.Drawing.Size(83, 20)
        Me.txtNumero_lote.TabIndex = 60
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(13, 528)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 10295
        Me.Label8.Text = "CODIGO"
        '
        'txtCodigo_materia_prima_destino
        '
        Me.txtCodigo_materia_prima_destino.Location = New System.Drawing.Point(136, 525)
        Me.txtCodigo_materia_prima_destino.Name = "txtCodigo_materia_prima_destino"
        Me.txtCodigo_materia_prima_destino.Size = New System.Drawing.Size(79, 20)
        Me.txtCodigo_materia_prima_destino.TabIndex = 100
        '
        'cmdBuscarCodigoDestino
        '
        Me.cmdBuscarCodigoDestino.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscarCodigoDestino.BackgroundImage = CType(resources.GetObject("cmdBuscarCodigoDestino.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscarCodigoDestino.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdBuscarCodigoDestino.FlatAppearance.BorderSize = 0
        Me.cmdBuscarCodigoDestino.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscarCodigoDestino.ImageKey = "(ninguno)"
        Me.cmdBuscarCodigoDestino.Location = New System.Drawing.Point(221, 528)
        Me.cmdBuscarCodigoDestino.Name = "cmdBuscarCodigoDestino"
        Me.cmdBuscarCodigoDestino.Size = New System.Drawing.Size(20, 18)
        Me.cmdBuscarCodigoDestino.TabIndex = 10297
        Me.cmdBuscarCodigoDestino.TabStop = False
        Me.cmdBuscarCodigoDestino.UseVisualStyleBackColor = False
        '
        'txtDescripcion_materia_prima_destino
        '
        Me.txtDescripcion_materia_prima_destino.BackColor = System.Drawing.Color.White
        Me.txtDescripcion_materia_prima_destino.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDescripcion_materia_prima_destino.Location = New System.Drawing.Point(247, 525)
        Me.txtDescripcion_materia_prima_destino.Name = "txtDescripcion_materia_prima_destino"
        Me.txtDescripcion_materia_prima_destino.Size = New System.Drawing.Size(209, 20)
        Me.txtDescripcion_materia_prima_destino.TabIndex = 10298
        Me.txtDescripcion_materia_prima_destino.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(225, 382)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(470, 19)
        Me.Label16.TabIndex = 10299
        Me.Label16.Text = "El Nº de lote está calculado en formato aaaamm e indica el mes y año de su produc" & _
            "ción."
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(491, 469)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(204, 76)
        Me.Label21.TabIndex = 10300
        Me.Label21.Text = "El código de destino debe ser establecido para dar salida un producto como cancha" & _
            "da verde y dar entrada otro como canchada estacionada."
        '
        'cmdMateriaPrimaPropia
        '
        Me.cmdMateriaPrimaPropia.Location = New System.Drawing.Point(546, 406)
        Me.cmdMateriaPrimaPropia.Name = "cmdMateriaPrimaPropia"
        Me.cmdMateriaPrimaPropia.Size = New System.Drawing.Size(149, 23)
        Me.cmdMateriaPrimaPropia.TabIndex = 10301
        Me.cmdMateriaPrimaPropia.Text = "Materia prima propia"
        Me.cmdMateriaPrimaPropia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMateriaPrimaPropia.UseVisualStyleBackColor = True
        '
        'frmMovimientos_tiques_internos_pesaje_final
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(702, 647)
        Me.Controls.Add(Me.cmdMateriaPrimaPropia)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtDescripcion_materia_prima_destino)
        Me.Controls.Add(Me.cmdBuscarCodigoDestino)
        Me.Controls.Add(Me.txtCodigo_materia_prima_destino)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtNumero_lote)
        Me.Controls.Add(Me.txtNombre_proveedor_stock)
        Me.Controls.Add(Me.cmdBuscarProveedorStock)
        Me.Controls.Add(Me.txtNumero_proveedor_stock)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtTipo_destino)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtTipo_procedencia)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtNombre_destino)
        Me.Controls.Add(Me.cmdBuscarDestino)
        Me.Controls.Add(Me.txtNumero_destino)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtNombre_procedencia)
        Me.Controls.Add(Me.cmdBuscar_procedencia)
        Me.Controls.Add(Me.txtNumero_procedencia)
        Me.Controls.Add(Me.txtLabel_procedencia)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txtPeso_desperdicio)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtPorcentaje_desperdicio)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRegistro)
        Me.Controls.Add(Me.txtNumero_bascula)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtPeso_inicial)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPeso_neto)
        Me.Controls.Add(Me.txtFecha_entrada)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtDescripcion_producto)
        Me.Controls.Add(Me.PanelCargaManual)
        Me.Controls.Add(Me.txtObservaciones)
        Me.Controls.Add(Me.txtNumero_remito)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPeso_final)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtTitulo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMovimientos_tiques_internos_pesaje_final"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pesaje interno"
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
    Friend WithEvents txtPeso_final As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_remito As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PanelCargaManual As System.Windows.Forms.Panel
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents txtDescripcion_producto As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFecha_entrada As System.Windows.Forms.Label
    Friend WithEvents txtPeso_neto As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPeso_inicial As System.Windows.Forms.Label
    Friend WithEvents txtObservaciones As System.Windows.Forms.TextBox
    Friend WithEvents txtNumero_bascula As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtRegistro As System.Windows.Forms.Label
    Friend WithEvents txtPorcentaje_desperdicio As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPeso_desperdicio As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtNombre_procedencia As System.Windows.Forms.Label
    Friend WithEvents cmdBuscar_procedencia As System.Windows.Forms.Button
    Friend WithEvents txtNumero_procedencia As System.Windows.Forms.TextBox
    Friend WithEvents txtLabel_procedencia As System.Windows.Forms.Label
    Friend WithEvents txtNombre_destino As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarDestino As System.Windows.Forms.Button
    Friend WithEvents txtNumero_destino As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_procedencia As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtTipo_destino As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtNombre_proveedor_stock As System.Windows.Forms.Label
    Friend WithEvents cmdBuscarProveedorStock As System.Windows.Forms.Button
    Friend WithEvents txtNumero_proveedor_stock As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtNumero_lote As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo_materia_prima As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCodigo_materia_prima_destino As System.Windows.Forms.TextBox
    Friend WithEvents cmdBuscarCodigoDestino As System.Windows.Forms.Button
    Friend WithEvents txtDescripcion_materia_prima_destino As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmdMateriaPrimaPropia As System.Windows.Forms.Button
End Class
