<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenu))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ParametrosToolStripDropDownButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TiquesBasculaInicialToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TiquesSalidaToolStripButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TiquesDeCompraToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TiquesInternosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiquesSalidaToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CompraDeMateriaPrimaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.NombreBaseDatosToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.VersionBaseDatosToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.EmpresaToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.UsuarioToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParametrosToolStripDropDownButton1, Me.ToolStripSeparator3, Me.TiquesBasculaInicialToolStripButton2, Me.ToolStripSeparator2, Me.TiquesSalidaToolStripButton2, Me.TiquesSalidaToolStripSeparator1, Me.ToolStripButton1, Me.ToolStripSeparator1, Me.SalirToolStripButton1})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(882, 62)
        Me.ToolStrip1.TabIndex = 4
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ParametrosToolStripDropDownButton1
        '
        Me.ParametrosToolStripDropDownButton1.Image = Global.ELVEDOR.My.Resources.Resources.Window_35
        Me.ParametrosToolStripDropDownButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ParametrosToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ParametrosToolStripDropDownButton1.Name = "ParametrosToolStripDropDownButton1"
        Me.ParametrosToolStripDropDownButton1.Size = New System.Drawing.Size(71, 59)
        Me.ParametrosToolStripDropDownButton1.Text = "&Parámetros"
        Me.ParametrosToolStripDropDownButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 62)
        '
        'TiquesBasculaInicialToolStripButton2
        '
        Me.TiquesBasculaInicialToolStripButton2.AutoSize = False
        Me.TiquesBasculaInicialToolStripButton2.Image = Global.ELVEDOR.My.Resources.Resources.weight2
        Me.TiquesBasculaInicialToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TiquesBasculaInicialToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TiquesBasculaInicialToolStripButton2.Name = "TiquesBasculaInicialToolStripButton2"
        Me.TiquesBasculaInicialToolStripButton2.Size = New System.Drawing.Size(100, 59)
        Me.TiquesBasculaInicialToolStripButton2.Text = "&Pesaje"
        Me.TiquesBasculaInicialToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 62)
        '
        'TiquesSalidaToolStripButton2
        '
        Me.TiquesSalidaToolStripButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TiquesDeCompraToolStripMenuItem1, Me.ToolStripSeparator6, Me.TiquesInternosToolStripMenuItem})
        Me.TiquesSalidaToolStripButton2.Image = Global.ELVEDOR.My.Resources.Resources.document
        Me.TiquesSalidaToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TiquesSalidaToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TiquesSalidaToolStripButton2.Name = "TiquesSalidaToolStripButton2"
        Me.TiquesSalidaToolStripButton2.Size = New System.Drawing.Size(85, 59)
        Me.TiquesSalidaToolStripButton2.Text = "     Tiques     "
        Me.TiquesSalidaToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TiquesDeCompraToolStripMenuItem1
        '
        Me.TiquesDeCompraToolStripMenuItem1.Name = "TiquesDeCompraToolStripMenuItem1"
        Me.TiquesDeCompraToolStripMenuItem1.Size = New System.Drawing.Size(169, 22)
        Me.TiquesDeCompraToolStripMenuItem1.Text = "&Tiques de compra"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(166, 6)
        '
        'TiquesInternosToolStripMenuItem
        '
        Me.TiquesInternosToolStripMenuItem.Name = "TiquesInternosToolStripMenuItem"
        Me.TiquesInternosToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.TiquesInternosToolStripMenuItem.Text = "&Tiques internos"
        '
        'TiquesSalidaToolStripSeparator1
        '
        Me.TiquesSalidaToolStripSeparator1.Name = "TiquesSalidaToolStripSeparator1"
        Me.TiquesSalidaToolStripSeparator1.Size = New System.Drawing.Size(6, 62)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompraDeMateriaPrimaToolStripMenuItem})
        Me.ToolStripButton1.Image = Global.ELVEDOR.My.Resources.Resources.Print
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(94, 59)
        Me.ToolStripButton1.Text = "      &Informes   "
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CompraDeMateriaPrimaToolStripMenuItem
        '
        Me.CompraDeMateriaPrimaToolStripMenuItem.Name = "CompraDeMateriaPrimaToolStripMenuItem"
        Me.CompraDeMateriaPrimaToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CompraDeMateriaPrimaToolStripMenuItem.Text = "Compra de materia prima"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 62)
        '
        'SalirToolStripButton1
        '
        Me.SalirToolStripButton1.Image = Global.ELVEDOR.My.Resources.Resources.shell32_28
        Me.SalirToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SalirToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SalirToolStripButton1.Name = "SalirToolStripButton1"
        Me.SalirToolStripButton1.Size = New System.Drawing.Size(81, 59)
        Me.SalirToolStripButton1.Text = "        &Salir        "
        Me.SalirToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NombreBaseDatosToolStripStatusLabel2, Me.VersionBaseDatosToolStripStatusLabel3, Me.EmpresaToolStripStatusLabel, Me.UsuarioToolStripStatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 576)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(882, 24)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'NombreBaseDatosToolStripStatusLabel2
        '
        Me.NombreBaseDatosToolStripStatusLabel2.Name = "NombreBaseDatosToolStripStatusLabel2"
        Me.NombreBaseDatosToolStripStatusLabel2.Size = New System.Drawing.Size(22, 19)
        Me.NombreBaseDatosToolStripStatusLabel2.Text = "GT"
        Me.NombreBaseDatosToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VersionBaseDatosToolStripStatusLabel3
        '
        Me.VersionBaseDatosToolStripStatusLabel3.Name = "VersionBaseDatosToolStripStatusLabel3"
        Me.VersionBaseDatosToolStripStatusLabel3.Size = New System.Drawing.Size(48, 19)
        Me.VersionBaseDatosToolStripStatusLabel3.Text = "VER: 1.0"
        Me.VersionBaseDatosToolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EmpresaToolStripStatusLabel
        '
        Me.EmpresaToolStripStatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.EmpresaToolStripStatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.EmpresaToolStripStatusLabel.Name = "EmpresaToolStripStatusLabel"
        Me.EmpresaToolStripStatusLabel.Size = New System.Drawing.Size(56, 19)
        Me.EmpresaToolStripStatusLabel.Text = "Empresa"
        '
        'UsuarioToolStripStatusLabel
        '
        Me.UsuarioToolStripStatusLabel.BackColor = System.Drawing.SystemColors.Control
        Me.UsuarioToolStripStatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.UsuarioToolStripStatusLabel.Name = "UsuarioToolStripStatusLabel"
        Me.UsuarioToolStripStatusLabel.Size = New System.Drawing.Size(54, 19)
        Me.UsuarioToolStripStatusLabel.Text = "Usuario:"
        '
        'frmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(882, 600)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmMenu"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalirToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents EmpresaToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents UsuarioToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TiquesSalidaToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CompraDeMateriaPrimaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As Windows.Forms.ToolStripSeparator
    Friend WithEvents ParametrosToolStripDropDownButton1 As Windows.Forms.ToolStripButton
    Friend WithEvents TiquesSalidaToolStripButton2 As Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TiquesDeCompraToolStripMenuItem1 As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As Windows.Forms.ToolStripSeparator
    Friend WithEvents TiquesInternosToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents TiquesBasculaInicialToolStripButton2 As Windows.Forms.ToolStripButton
    Friend WithEvents NombreBaseDatosToolStripStatusLabel2 As Windows.Forms.ToolStripStatusLabel
    Friend WithEvents VersionBaseDatosToolStripStatusLabel3 As Windows.Forms.ToolStripStatusLabel
End Class
