Partial Class frmMovimientos_tiques_bascula_salidas
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMovimientos_tiques_bascula_salidas))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtTitulo = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.RegistrosToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TotalPesoNeto2ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ImporteTotalProductorToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ImporteTotalCuadrilleroToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NuevoToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModificarToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BorrarToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.BuscarToolStripDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FiltroHoyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiltroEstaSemanaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiltroEsteMesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiltroEsteAñoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.BuscarParametrizadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ActualizarToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AnularToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RevertirAnularToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ActualizarPrecioMateriaPrimaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualizarCostoCuadrilleroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ActualizarPesoNeto2ToolToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.PagoServicioDeCosechaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.NúmeroDeRemitoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstablecerNúmeroDeOperadorINYMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ControlDeStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorrarAsientoDeStockToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertarAsientoDeStockToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.NúmeroDeLoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.dgcPeso_neto1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcRegistro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column34 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column39 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcPorcentaje_peso_neto2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcPorcentaje_desperdicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcTipo_precio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column37 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column38 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcf_alta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcf_modi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcUsuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTitulo
        '
        Me.txtTitulo.BackColor = System.Drawing.Color.DarkSlateGray
        Me.txtTitulo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtTitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitulo.ForeColor = System.Drawing.Color.White
        Me.txtTitulo.Location = New System.Drawing.Point(0, 0)
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Size = New System.Drawing.Size(1068, 33)
        Me.txtTitulo.TabIndex = 10074
        Me.txtTitulo.Text = "TIQUES DE BASCULA"
        Me.txtTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.RegistrosToolStripStatusLabel, Me.TotalPesoNeto2ToolStripStatusLabel2, Me.ImporteTotalProductorToolStripStatusLabel3, Me.ImporteTotalCuadrilleroToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 606)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1068, 24)
        Me.StatusStrip1.TabIndex = 10075
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(68, 19)
        Me.ToolStripStatusLabel1.Text = "ESC -> Salir"
        '
        'RegistrosToolStripStatusLabel
        '
        Me.RegistrosToolStripStatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.RegistrosToolStripStatusLabel.Name = "RegistrosToolStripStatusLabel"
        Me.RegistrosToolStripStatusLabel.Size = New System.Drawing.Size(114, 19)
        Me.RegistrosToolStripStatusLabel.Text = "REGISTROS:              "
        '
        'TotalPesoNeto2ToolStripStatusLabel2
        '
        Me.TotalPesoNeto2ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.TotalPesoNeto2ToolStripStatusLabel2.ForeColor = System.Drawing.Color.Navy
        Me.TotalPesoNeto2ToolStripStatusLabel2.Name = "TotalPesoNeto2ToolStripStatusLabel2"
        Me.TotalPesoNeto2ToolStripStatusLabel2.Size = New System.Drawing.Size(80, 19)
        Me.TotalPesoNeto2ToolStripStatusLabel2.Text = "TOTAL PESO: "
        '
        'ImporteTotalProductorToolStripStatusLabel3
        '
        Me.ImporteTotalProductorToolStripStatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ImporteTotalProductorToolStripStatusLabel3.ForeColor = System.Drawing.Color.Navy
        Me.ImporteTotalProductorToolStripStatusLabel3.Name = "ImporteTotalProductorToolStripStatusLabel3"
        Me.ImporteTotalProductorToolStripStatusLabel3.Size = New System.Drawing.Size(171, 19)
        Me.ImporteTotalProductorToolStripStatusLabel3.Text = "IMPORTE TOTAL PRODUCTOR: "
        '
        'ImporteTotalCuadrilleroToolStripStatusLabel2
        '
        Me.ImporteTotalCuadrilleroToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ImporteTotalCuadrilleroToolStripStatusLabel2.ForeColor = System.Drawing.Color.Navy
        Me.ImporteTotalCuadrilleroToolStripStatusLabel2.Name = "ImporteTotalCuadrilleroToolStripStatusLabel2"
        Me.ImporteTotalCuadrilleroToolStripStatusLabel2.Size = New System.Drawing.Size(128, 19)
        Me.ImporteTotalCuadrilleroToolStripStatusLabel2.Text = "TOTAL CUADRILLERO: "
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton1, Me.ToolStripSeparator4, Me.ModificarToolStripButton1, Me.ToolStripSeparator2, Me.BorrarToolStripButton1, Me.ToolStripSeparator3, Me.ImprimirToolStripButton, Me.ToolStripSeparator10, Me.BuscarToolStripDropDownButton, Me.ToolStripSeparator8, Me.ActualizarToolStripDropDownButton1, Me.ToolStripSeparator11, Me.SalirToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 33)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(1068, 25)
        Me.ToolStrip1.TabIndex = 10076
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'NuevoToolStripButton1
        '
        Me.NuevoToolStripButton1.Image = CType(resources.GetObject("NuevoToolStripButton1.Image"), System.Drawing.Image)
        Me.NuevoToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NuevoToolStripButton1.Name = "NuevoToolStripButton1"
        Me.NuevoToolStripButton1.Size = New System.Drawing.Size(62, 22)
        Me.NuevoToolStripButton1.Text = "&Nuevo"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ModificarToolStripButton1
        '
        Me.ModificarToolStripButton1.Image = My.Resources.Resources.pencil
        Me.ModificarToolStripButton1.Name = "ModificarToolStripButton1"
        Me.ModificarToolStripButton1.Size = New System.Drawing.Size(78, 22)
        Me.ModificarToolStripButton1.Text = "&Modificar"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'BorrarToolStripButton1
        '
        Me.BorrarToolStripButton1.Image = My.Resources.Resources.delete
        Me.BorrarToolStripButton1.Name = "BorrarToolStripButton1"
        Me.BorrarToolStripButton1.Size = New System.Drawing.Size(59, 22)
        Me.BorrarToolStripButton1.Text = "&Borrar"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Image = My.Resources.Resources.Print
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(73, 22)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'BuscarToolStripDropDownButton
        '
        Me.BuscarToolStripDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FiltroHoyToolStripMenuItem, Me.FiltroEstaSemanaToolStripMenuItem, Me.FiltroEsteMesToolStripMenuItem, Me.FiltroEsteAñoToolStripMenuItem, Me.ToolStripSeparator7, Me.BuscarParametrizadoToolStripMenuItem})
        Me.BuscarToolStripDropDownButton.Image = My.Resources.Resources.CP_09
        Me.BuscarToolStripDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BuscarToolStripDropDownButton.Name = "BuscarToolStripDropDownButton"
        Me.BuscarToolStripDropDownButton.Size = New System.Drawing.Size(71, 22)
        Me.BuscarToolStripDropDownButton.Text = "&Buscar"
        '
        'FiltroHoyToolStripMenuItem
        '
        Me.FiltroHoyToolStripMenuItem.Name = "FiltroHoyToolStripMenuItem"
        Me.FiltroHoyToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.FiltroHoyToolStripMenuItem.Text = "&Hoy"
        '
        'FiltroEstaSemanaToolStripMenuItem
        '
        Me.FiltroEstaSemanaToolStripMenuItem.Name = "FiltroEstaSemanaToolStripMenuItem"
        Me.FiltroEstaSemanaToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.FiltroEstaSemanaToolStripMenuItem.Text = "&Esta semana"
        '
        'FiltroEsteMesToolStripMenuItem
        '
        Me.FiltroEsteMesToolStripMenuItem.Name = "FiltroEsteMesToolStripMenuItem"
        Me.FiltroEsteMesToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.FiltroEsteMesToolStripMenuItem.Text = "&Este mes"
        '
        'FiltroEsteAñoToolStripMenuItem
        '
        Me.FiltroEsteAñoToolStripMenuItem.Name = "FiltroEsteAñoToolStripMenuItem"
        Me.FiltroEsteAñoToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.FiltroEsteAñoToolStripMenuItem.Text = "&Este año"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(147, 6)
        '
        'BuscarParametrizadoToolStripMenuItem
        '
        Me.BuscarParametrizadoToolStripMenuItem.Name = "BuscarParametrizadoToolStripMenuItem"
        Me.BuscarParametrizadoToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.BuscarParametrizadoToolStripMenuItem.Text = "&Parametrizado"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ActualizarToolStripDropDownButton1
        '
        Me.ActualizarToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnularToolStripMenuItem1, Me.RevertirAnularToolStripMenuItem2, Me.ToolStripSeparator1, Me.ActualizarPrecioMateriaPrimaToolStripMenuItem, Me.ActualizarCostoCuadrilleroToolStripMenuItem, Me.ToolStripSeparator5, Me.ActualizarPesoNeto2ToolToolStripMenuItem1, Me.ToolStripSeparator6, Me.PagoServicioDeCosechaToolStripMenuItem, Me.ToolStripSeparator9, Me.NúmeroDeRemitoToolStripMenuItem, Me.EstablecerNúmeroDeOperadorINYMToolStripMenuItem, Me.ToolStripSeparator12, Me.ControlDeStockToolStripMenuItem})
        Me.ActualizarToolStripDropDownButton1.Image = My.Resources.Resources.pen_blue
        Me.ActualizarToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActualizarToolStripDropDownButton1.Name = "ActualizarToolStripDropDownButton1"
        Me.ActualizarToolStripDropDownButton1.Size = New System.Drawing.Size(88, 22)
        Me.ActualizarToolStripDropDownButton1.Text = "&Actualizar"
        '
        'AnularToolStripMenuItem1
        '
        Me.AnularToolStripMenuItem1.Name = "AnularToolStripMenuItem1"
        Me.AnularToolStripMenuItem1.Size = New System.Drawing.Size(309, 22)
        Me.AnularToolStripMenuItem1.Text = "&Anular"
        '
        'RevertirAnularToolStripMenuItem2
        '
        Me.RevertirAnularToolStripMenuItem2.Name = "RevertirAnularToolStripMenuItem2"
        Me.RevertirAnularToolStripMenuItem2.Size = New System.Drawing.Size(309, 22)
        Me.RevertirAnularToolStripMenuItem2.Text = "&Revertir anular"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(306, 6)
        '
        'ActualizarPrecioMateriaPrimaToolStripMenuItem
        '
        Me.ActualizarPrecioMateriaPrimaToolStripMenuItem.Name = "ActualizarPrecioMateriaPrimaToolStripMenuItem"
        Me.ActualizarPrecioMateriaPrimaToolStripMenuItem.Size = New System.Drawing.Size(309, 22)
        Me.ActualizarPrecioMateriaPrimaToolStripMenuItem.Text = "&Precio de materia prima"
        '
        'ActualizarCostoCuadrilleroToolStripMenuItem
        '
        Me.ActualizarCostoCuadrilleroToolStripMenuItem.Name = "ActualizarCostoCuadrilleroToolStripMenuItem"
        Me.ActualizarCostoCuadrilleroToolStripMenuItem.Size = New System.Drawing.Size(309, 22)
        Me.ActualizarCostoCuadrilleroToolStripMenuItem.Text = "&Costo del cuadrillero"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(306, 6)
        '
        'ActualizarPesoNeto2ToolToolStripMenuItem1
        '
        Me.ActualizarPesoNeto2ToolToolStripMenuItem1.Name = "ActualizarPesoNeto2ToolToolStripMenuItem1"
        Me.ActualizarPesoNeto2ToolToolStripMenuItem1.Size = New System.Drawing.Size(309, 22)
        Me.ActualizarPesoNeto2ToolToolStripMenuItem1.Text = "&Actaulizar peso neto II"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(306, 6)
        '
        'PagoServicioDeCosechaToolStripMenuItem
        '
        Me.PagoServicioDeCosechaToolStripMenuItem.Name = "PagoServicioDeCosechaToolStripMenuItem"
        Me.PagoServicioDeCosechaToolStripMenuItem.Size = New System.Drawing.Size(309, 22)
        Me.PagoServicioDeCosechaToolStripMenuItem.Text = "Pagos por servicio de cosecha no imputados"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(306, 6)
        '
        'NúmeroDeRemitoToolStripMenuItem
        '
        Me.NúmeroDeRemitoToolStripMenuItem.Name = "NúmeroDeRemitoToolStripMenuItem"
        Me.NúmeroDeRemitoToolStripMenuItem.Size = New System.Drawing.Size(309, 22)
        Me.NúmeroDeRemitoToolStripMenuItem.Text = "&Establecer &número de remito"
        '
        'EstablecerNúmeroDeOperadorINYMToolStripMenuItem
        '
        Me.EstablecerNúmeroDeOperadorINYMToolStripMenuItem.Name = "EstablecerNúmeroDeOperadorINYMToolStripMenuItem"
        Me.EstablecerNúmeroDeOperadorINYMToolStripMenuItem.Size = New System.Drawing.Size(309, 22)
        Me.EstablecerNúmeroDeOperadorINYMToolStripMenuItem.Text = "Establecer número de operador INYM"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(306, 6)
        '
        'ControlDeStockToolStripMenuItem
        '
        Me.ControlDeStockToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BorrarAsientoDeStockToolStripMenuItem1, Me.InsertarAsientoDeStockToolStripMenuItem1, Me.ToolStripSeparator13, Me.NúmeroDeLoteToolStripMenuItem})
        Me.ControlDeStockToolStripMenuItem.Name = "ControlDeStockToolStripMenuItem"
        Me.ControlDeStockToolStripMenuItem.Size = New System.Drawing.Size(309, 22)
        Me.ControlDeStockToolStripMenuItem.Text = "Control de Stock"
        '
        'BorrarAsientoDeStockToolStripMenuItem1
        '
        Me.BorrarAsientoDeStockToolStripMenuItem1.Name = "BorrarAsientoDeStockToolStripMenuItem1"
        Me.BorrarAsientoDeStockToolStripMenuItem1.Size = New System.Drawing.Size(201, 22)
        Me.BorrarAsientoDeStockToolStripMenuItem1.Text = "&Borrar asiento de stock"
        '
        'InsertarAsientoDeStockToolStripMenuItem1
        '
        Me.InsertarAsientoDeStockToolStripMenuItem1.Name = "InsertarAsientoDeStockToolStripMenuItem1"
        Me.InsertarAsientoDeStockToolStripMenuItem1.Size = New System.Drawing.Size(201, 22)
        Me.InsertarAsientoDeStockToolStripMenuItem1.Text = "&Insertar asiento de stock"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(198, 6)
        '
        'NúmeroDeLoteToolStripMenuItem
        '
        Me.NúmeroDeLoteToolStripMenuItem.Name = "NúmeroDeLoteToolStripMenuItem"
        Me.NúmeroDeLoteToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.NúmeroDeLoteToolStripMenuItem.Text = "Número de lote"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'SalirToolStripButton
        '
        Me.SalirToolStripButton.Image = My.Resources.Resources.shell32_221
        Me.SalirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SalirToolStripButton.Name = "SalirToolStripButton"
        Me.SalirToolStripButton.Size = New System.Drawing.Size(49, 22)
        Me.SalirToolStripButton.Text = "&Salir"
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.dg.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg.BackgroundColor = System.Drawing.Color.White
        Me.dg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgcPeso_neto1, Me.dgcRegistro, Me.Column34, Me.Column2, Me.Column30, Me.Column3, Me.Column6, Me.Column25, Me.Column4, Me.Column5, Me.Column39, Me.Column9, Me.dgcPorcentaje_peso_neto2, Me.Column7, Me.Column8, Me.dgcPorcentaje_desperdicio, Me.Column11, Me.Column12, Me.dgcTipo_precio, Me.Column10, Me.Column28, Me.Column29, Me.Column13, Me.Column14, Me.Column15, Me.Column16, Me.Column20, Me.Column18, Me.Column19, Me.Column35, Me.Column1, Me.Column31, Me.Column36, Me.Column21, Me.Column22, Me.Column37, Me.Column26, Me.Column23, Me.Column24, Me.Column33, Me.Column32, Me.Column27, Me.Column38, Me.Column17, Me.dgcf_alta, Me.dgcf_modi, Me.dgcUsuario})
        Me.dg.Location = New System.Drawing.Point(0, 62)
        Me.dg.Name = "dg"
        Me.dg.ReadOnly = True
        Me.dg.Size = New System.Drawing.Size(1068, 541)
        Me.dg.TabIndex = 10077
        '
        'dgcPeso_neto1
        '
        Me.dgcPeso_neto1.DataPropertyName = "PESO_NETO1"
        Me.dgcPeso_neto1.HeaderText = "PESO_NETO1"
        Me.dgcPeso_neto1.Name = "dgcPeso_neto1"
        Me.dgcPeso_neto1.ReadOnly = True
        Me.dgcPeso_neto1.Visible = False
        '
        'dgcRegistro
        '
        Me.dgcRegistro.DataPropertyName = "REGISTRO"
        Me.dgcRegistro.HeaderText = "REGISTRO"
        Me.dgcRegistro.Name = "dgcRegistro"
        Me.dgcRegistro.ReadOnly = True
        Me.dgcRegistro.Width = 80
        '
        'Column34
        '
        Me.Column34.DataPropertyName = "ANULADO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "ANULADO"
        DataGridViewCellStyle3.NullValue = False
        Me.Column34.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column34.HeaderText = "ANULADO"
        Me.Column34.Name = "Column34"
        Me.Column34.ReadOnly = True
        Me.Column34.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column34.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column34.Width = 70
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "FECHA"
        DataGridViewCellStyle4.Format = "d"
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column2.HeaderText = "FECHA"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column30
        '
        Me.Column30.DataPropertyName = "NUMERO_BASCULA"
        DataGridViewCellStyle5.Format = "00"
        Me.Column30.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column30.HeaderText = "Nº BASCULA"
        Me.Column30.Name = "Column30"
        Me.Column30.ReadOnly = True
        Me.Column30.Width = 50
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "NUMERO_TIQUE"
        DataGridViewCellStyle6.Format = "00000000"
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column3.HeaderText = "NUMERO TIQUE"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "DESCRIPCION_MATERIA_PRIMA"
        Me.Column6.HeaderText = "PRODUCTO"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 200
        '
        'Column25
        '
        Me.Column25.DataPropertyName = "DESCRIPCION_TIPO_PRODUCTOR"
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column25.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column25.HeaderText = "TIPO PRODUCTOR"
        Me.Column25.Name = "Column25"
        Me.Column25.ReadOnly = True
        Me.Column25.Width = 150
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "NUMERO_PROVEEDOR"
        Me.Column4.HeaderText = "Nº DE PROV/CHACRA"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 150
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "NOMBRE"
        Me.Column5.HeaderText = "NOMBRE"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 200
        '
        'Column39
        '
        Me.Column39.DataPropertyName = "NUMERO_OPERADOR"
        Me.Column39.HeaderText = "Nº DE OPERADOR"
        Me.Column39.Name = "Column39"
        Me.Column39.ReadOnly = True
        Me.Column39.Width = 120
        '
        'Column9
        '
        Me.Column9.DataPropertyName = "PESO_NETO2"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,###,##0.00"
        Me.Column9.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column9.HeaderText = "PESO NETO"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        '
        'dgcPorcentaje_peso_neto2
        '
        Me.dgcPorcentaje_peso_neto2.DataPropertyName = "PORCENTAJE_PESO_NETO2"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "###,##0.00"
        Me.dgcPorcentaje_peso_neto2.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgcPorcentaje_peso_neto2.HeaderText = "%"
        Me.dgcPorcentaje_peso_neto2.Name = "dgcPorcentaje_peso_neto2"
        Me.dgcPorcentaje_peso_neto2.ReadOnly = True
        Me.dgcPorcentaje_peso_neto2.Width = 5
        '
        'Column7
        '
        Me.Column7.DataPropertyName = "PESO_ENTRADA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#,###,##0.00"
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column7.HeaderText = "PESO DE ENTRADA"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 140
        '
        'Column8
        '
        Me.Column8.DataPropertyName = "PESO_SALIDA"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "#,###,##0.00"
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column8.HeaderText = "PESO DE SALIDA"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Width = 140
        '
        'dgcPorcentaje_desperdicio
        '
        Me.dgcPorcentaje_desperdicio.DataPropertyName = "PORCENTAJE_DESPERDICIO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "#,###,##0.00"
        Me.dgcPorcentaje_desperdicio.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgcPorcentaje_desperdicio.HeaderText = "% DESPERDICIO"
        Me.dgcPorcentaje_desperdicio.Name = "dgcPorcentaje_desperdicio"
        Me.dgcPorcentaje_desperdicio.ReadOnly = True
        Me.dgcPorcentaje_desperdicio.Width = 120
        '
        'Column11
        '
        Me.Column11.DataPropertyName = "FECHA_ENTRADA"
        DataGridViewCellStyle13.Format = "G"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.Column11.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column11.HeaderText = "FECHA ENTRADA"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.Width = 120
        '
        'Column12
        '
        Me.Column12.DataPropertyName = "FECHA_SALIDA"
        DataGridViewCellStyle14.Format = "G"
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle14
        Me.Column12.HeaderText = "FECHA SALIDA"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.Width = 120
        '
        'dgcTipo_precio
        '
        Me.dgcTipo_precio.DataPropertyName = "DESCRIPCION_TIPO_PRECIO"
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgcTipo_precio.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgcTipo_precio.HeaderText = "TIPO PRECIO"
        Me.dgcTipo_precio.Name = "dgcTipo_precio"
        Me.dgcTipo_precio.ReadOnly = True
        Me.dgcTipo_precio.Width = 200
        '
        'Column10
        '
        Me.Column10.DataPropertyName = "PRECIO_MATERIA_PRIMA"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "#,###,##0.0000"
        Me.Column10.DefaultCellStyle = DataGridViewCellStyle16
        Me.Column10.HeaderText = "PRECIO PRODUCTO"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Width = 140
        '
        'Column28
        '
        Me.Column28.DataPropertyName = "FECHA_PRECIO_MATERIA_PRIMA"
        DataGridViewCellStyle17.Format = "d"
        Me.Column28.DefaultCellStyle = DataGridViewCellStyle17
        Me.Column28.HeaderText = "FECHA PRECIO"
        Me.Column28.Name = "Column28"
        Me.Column28.ReadOnly = True
        Me.Column28.Width = 120
        '
        'Column29
        '
        Me.Column29.DataPropertyName = "IMPORTE_TOTAL"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "#,###,##0.00"
        Me.Column29.DefaultCellStyle = DataGridViewCellStyle18
        Me.Column29.HeaderText = "IMPORTE TOTAL"
        Me.Column29.Name = "Column29"
        Me.Column29.ReadOnly = True
        Me.Column29.Width = 140
        '
        'Column13
        '
        Me.Column13.DataPropertyName = "CONDUCTOR"
        Me.Column13.HeaderText = "CONDUCTOR"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        Me.Column13.Width = 200
        '
        'Column14
        '
        Me.Column14.DataPropertyName = "DOMINIO"
        Me.Column14.HeaderText = "DOMINIO"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        '
        'Column15
        '
        Me.Column15.DataPropertyName = "DOMINIO_ACOPLADO"
        Me.Column15.HeaderText = "DOMINIO ACOPLADO"
        Me.Column15.Name = "Column15"
        Me.Column15.ReadOnly = True
        Me.Column15.Width = 140
        '
        'Column16
        '
        Me.Column16.DataPropertyName = "NUMERO_REMITO"
        Me.Column16.HeaderText = "Nº DE REMITO"
        Me.Column16.Name = "Column16"
        Me.Column16.ReadOnly = True
        '
        'Column20
        '
        Me.Column20.DataPropertyName = "DESCRIPCION_TIPO_COSECHADOR"
        Me.Column20.HeaderText = "TIPO DE COSECHADOR"
        Me.Column20.Name = "Column20"
        Me.Column20.ReadOnly = True
        Me.Column20.Width = 150
        '
        'Column18
        '
        Me.Column18.DataPropertyName = "NUMERO_CUADRILLERO"
        Me.Column18.HeaderText = "Nº DE CUADRILLERO"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        '
        'Column19
        '
        Me.Column19.DataPropertyName = "NOMBRE_CUADRILLERO"
        Me.Column19.HeaderText = "NOMBRE CUADRILLERO"
        Me.Column19.Name = "Column19"
        Me.Column19.ReadOnly = True
        Me.Column19.Width = 200
        '
        'Column35
        '
        Me.Column35.DataPropertyName = "DESCRIPCION_TIPO_COSTO_CUADRILLERO"
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column35.DefaultCellStyle = DataGridViewCellStyle19
        Me.Column35.HeaderText = "TIPO COSTO CUADRILLERO"
        Me.Column35.Name = "Column35"
        Me.Column35.ReadOnly = True
        Me.Column35.Width = 150
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "COSTO_CUADRILLERO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "#,###,##0.000"
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle20
        Me.Column1.HeaderText = "COSTO UNITARIO CUADRILLERO"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column31
        '
        Me.Column31.DataPropertyName = "FECHA_COSTO_CUADRILLERO"
        DataGridViewCellStyle21.Format = "d"
        Me.Column31.DefaultCellStyle = DataGridViewCellStyle21
        Me.Column31.HeaderText = "FECHA COSTO CUADRILLERO"
        Me.Column31.Name = "Column31"
        Me.Column31.ReadOnly = True
        '
        'Column36
        '
        Me.Column36.DataPropertyName = "FECHA_VENCE_COSTO_CUADRILLERO"
        DataGridViewCellStyle22.Format = "d"
        Me.Column36.DefaultCellStyle = DataGridViewCellStyle22
        Me.Column36.HeaderText = "VENCE COSTO CUADRILLERO"
        Me.Column36.Name = "Column36"
        Me.Column36.ReadOnly = True
        '
        'Column21
        '
        Me.Column21.DataPropertyName = "IMPORTE_TOTAL_CUADRILLERO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "#,###,##0.00"
        Me.Column21.DefaultCellStyle = DataGridViewCellStyle23
        Me.Column21.HeaderText = "TOTAL CUADRILLERO"
        Me.Column21.Name = "Column21"
        Me.Column21.ReadOnly = True
        '
        'Column22
        '
        Me.Column22.DataPropertyName = "IMPORTE_PAGADO_CUADRILLERO"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "#,###,##0.00"
        Me.Column22.DefaultCellStyle = DataGridViewCellStyle24
        Me.Column22.HeaderText = "PAGADO CUADRILLERO"
        Me.Column22.Name = "Column22"
        Me.Column22.ReadOnly = True
        '
        'Column37
        '
        Me.Column37.DataPropertyName = "DESCRIPCION_PAGO_COSTO_COSECHA"
        Me.Column37.HeaderText = "DESCRIPCION PAGO COSECHA"
        Me.Column37.Name = "Column37"
        Me.Column37.ReadOnly = True
        Me.Column37.Width = 200
        '
        'Column26
        '
        Me.Column26.DataPropertyName = "FECHA_LIQUIDACION_COMPRA"
        DataGridViewCellStyle25.Format = "d"
        Me.Column26.DefaultCellStyle = DataGridViewCellStyle25
        Me.Column26.HeaderText = "FECHA LIQUIDACION"
        Me.Column26.Name = "Column26"
        Me.Column26.ReadOnly = True
        '
        'Column23
        '
        Me.Column23.DataPropertyName = "NUMERO_LIQUIDACION_COMPRA"
        Me.Column23.HeaderText = "Nº DE LIQUIDACION"
        Me.Column23.Name = "Column23"
        Me.Column23.ReadOnly = True
        Me.Column23.Width = 150
        '
        'Column24
        '
        Me.Column24.DataPropertyName = "IMPORTE_LIQUIDACION_COMPRA"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.Format = "#,###,##0.00"
        Me.Column24.DefaultCellStyle = DataGridViewCellStyle26
        Me.Column24.HeaderText = "IMPORTE LIQUIDADO"
        Me.Column24.Name = "Column24"
        Me.Column24.ReadOnly = True
        '
        'Column33
        '
        Me.Column33.DataPropertyName = "NUMERO_ORDEN_PAGO_PROVEEDOR"
        Me.Column33.HeaderText = "Nº OP PROVEEDOR"
        Me.Column33.Name = "Column33"
        Me.Column33.ReadOnly = True
        '
        'Column32
        '
        Me.Column32.DataPropertyName = "NUMERO_ORDEN_PAGO_CUADRILLERO"
        Me.Column32.HeaderText = "Nº OP CUADRILLERO"
        Me.Column32.Name = "Column32"
        Me.Column32.ReadOnly = True
        Me.Column32.Width = 150
        '
        'Column27
        '
        Me.Column27.DataPropertyName = "NUMERO_ALMACEN"
        Me.Column27.HeaderText = "Nº DE ALMACEN"
        Me.Column27.Name = "Column27"
        Me.Column27.ReadOnly = True
        '
        'Column38
        '
        Me.Column38.DataPropertyName = "NUMERO_LOTE"
        Me.Column38.HeaderText = "Nº DE LOTE"
        Me.Column38.Name = "Column38"
        Me.Column38.ReadOnly = True
        Me.Column38.Width = 150
        '
        'Column17
        '
        Me.Column17.DataPropertyName = "OBSERVACIONES"
        Me.Column17.HeaderText = "OBSERVACIONES"
        Me.Column17.Name = "Column17"
        Me.Column17.ReadOnly = True
        Me.Column17.Width = 300
        '
        'dgcf_alta
        '
        Me.dgcf_alta.DataPropertyName = "F_ALTA"
        DataGridViewCellStyle27.Format = "G"
        Me.dgcf_alta.DefaultCellStyle = DataGridViewCellStyle27
        Me.dgcf_alta.HeaderText = "F_ALTA"
        Me.dgcf_alta.Name = "dgcf_alta"
        Me.dgcf_alta.ReadOnly = True
        Me.dgcf_alta.Width = 140
        '
        'dgcf_modi
        '
        Me.dgcf_modi.DataPropertyName = "F_MODI"
        DataGridViewCellStyle28.Format = "G"
        Me.dgcf_modi.DefaultCellStyle = DataGridViewCellStyle28
        Me.dgcf_modi.HeaderText = "F_MODI"
        Me.dgcf_modi.Name = "dgcf_modi"
        Me.dgcf_modi.ReadOnly = True
        Me.dgcf_modi.Width = 140
        '
        'dgcUsuario
        '
        Me.dgcUsuario.DataPropertyName = "USUARIO"
        Me.dgcUsuario.HeaderText = "USUARIO"
        Me.dgcUsuario.Name = "dgcUsuario"
        Me.dgcUsuario.ReadOnly = True
        Me.dgcUsuario.Width = 200
        '
        'frmMovimientos_tiques_bascula_salidas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1068, 630)
        Me.Controls.Add(Me.dg)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.txtTitulo)
        Me.KeyPreview = True
        Me.Name = "frmMovimientos_tiques_bascula_salidas"
        Me.Text = "Tiques de báscula"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
