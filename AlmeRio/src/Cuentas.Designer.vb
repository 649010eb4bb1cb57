<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cuentas
    Inherits System.Windows.Forms.Form

    'Form invalida a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Cuentas))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tabCuentas = New System.Windows.Forms.TabControl()
        Me.TabpagCuotas = New System.Windows.Forms.TabPage()
        Me.dgvCuentasCuotas = New System.Windows.Forms.DataGridView()
        Me.TabpagCAD = New System.Windows.Forms.TabPage()
        Me.dgvVaucherCAD = New System.Windows.Forms.DataGridView()
        Me.TabpagLibroCompra = New System.Windows.Forms.TabPage()
        Me.dgvVaucherLibroCompra = New System.Windows.Forms.DataGridView()
        Me.TabpagLiquidacion = New System.Windows.Forms.TabPage()
        Me.dgvVaucherLiquidacion = New System.Windows.Forms.DataGridView()
        Me.pnlBotonera = New System.Windows.Forms.Panel()
        Me.Botonera = New System.Windows.Forms.ToolStrip()
        Me.Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.Buscar = New System.Windows.Forms.ToolStripButton()
        Me.Eliminar = New System.Windows.Forms.ToolStripButton()
        Me.Grabar = New System.Windows.Forms.ToolStripButton()
        Me.Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.DescripcionD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DebeD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HaberD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescripcionC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DebeC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HaberC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescripcionB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DebeB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HaberB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescripcionA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DebeA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HaberA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.tabCuentas.SuspendLayout()
        Me.TabpagCuotas.SuspendLayout()
        CType(Me.dgvCuentasCuotas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabpagCAD.SuspendLayout()
        CType(Me.dgvVaucherCAD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabpagLibroCompra.SuspendLayout()
        CType(Me.dgvVaucherLibroCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabpagLiquidacion.SuspendLayout()
        CType(Me.dgvVaucherLiquidacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBotonera.SuspendLayout()
        Me.Botonera.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.tabCuentas)
        Me.Panel1.Location = New System.Drawing.Point(3, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(411, 274)
        Me.Panel1.TabIndex = 25
        '
        'tabCuentas
        '
        Me.tabCuentas.Controls.Add(Me.TabpagCuotas)
        Me.tabCuentas.Controls.Add(Me.TabpagCAD)
        Me.tabCuentas.Controls.Add(Me.TabpagLibroCompra)
        Me.tabCuentas.Controls.Add(Me.TabpagLiquidacion)
        Me.tabCuentas.Location = New System.Drawing.Point(5, 7)
        Me.tabCuentas.Name = "tabCuentas"
        Me.tabCuentas.SelectedIndex = 0
        Me.tabCuentas.Size = New System.Drawing.Size(399, 260)
        Me.tabCuentas.TabIndex = 0
        '
        'TabpagCuotas
        '
        Me.TabpagCuotas.Controls.Add(Me.dgvCuentasCuotas)
        Me.TabpagCuotas.Location = New System.Drawing.Point(4, 22)
        Me.TabpagCuotas.Name = "TabpagCuotas"
        Me.TabpagCuotas.Padding = New System.Windows.Forms.Padding(3)
        Me.TabpagCuotas.Size = New System.Drawing.Size(391, 234)
        Me.TabpagCuotas.TabIndex = 0
        Me.TabpagCuotas.Text = "Vaucher de cuotas"
        Me.TabpagCuotas.UseVisualStyleBackColor = True
        '
        'dgvCuentasCuotas
        '
        Me.dgvCuentasCuotas.AllowUserToAddRows = False
        Me.dgvCuentasCuotas.AllowUserToDeleteRows = False
        Me.dgvCuentasCuotas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCuentasCuotas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescripcionA, Me.DebeA, Me.HaberA, Me.TipoA})
        Me.dgvCuentasCuotas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCuentasCuotas.Location = New System.Drawing.Point(3, 3)
        Me.dgvCuentasCuotas.Name = "dgvCuentasCuotas"
        Me.dgvCuentasCuotas.RowHeadersVisible = False
        Me.dgvCuentasCuotas.Size = New System.Drawing.Size(385, 228)
        Me.dgvCuentasCuotas.TabIndex = 0
        '
        'TabpagCAD
        '
        Me.TabpagCAD.Controls.Add(Me.dgvVaucherCAD)
        Me.TabpagCAD.Location = New System.Drawing.Point(4, 22)
        Me.TabpagCAD.Name = "TabpagCAD"
        Me.TabpagCAD.Padding = New System.Windows.Forms.Padding(3)
        Me.TabpagCAD.Size = New System.Drawing.Size(391, 234)
        Me.TabpagCAD.TabIndex = 1
        Me.TabpagCAD.Text = "Vaucher C.A.D"
        Me.TabpagCAD.UseVisualStyleBackColor = True
        '
        'dgvVaucherCAD
        '
        Me.dgvVaucherCAD.AllowUserToAddRows = False
        Me.dgvVaucherCAD.AllowUserToDeleteRows = False
        Me.dgvVaucherCAD.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVaucherCAD.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescripcionB, Me.DebeB, Me.HaberB, Me.TipoB})
        Me.dgvVaucherCAD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVaucherCAD.Location = New System.Drawing.Point(3, 3)
        Me.dgvVaucherCAD.Name = "dgvVaucherCAD"
        Me.dgvVaucherCAD.RowHeadersVisible = False
        Me.dgvVaucherCAD.Size = New System.Drawing.Size(385, 228)
        Me.dgvVaucherCAD.TabIndex = 1
        '
        'TabpagLibroCompra
        '
        Me.TabpagLibroCompra.Controls.Add(Me.dgvVaucherLibroCompra)
        Me.TabpagLibroCompra.Location = New System.Drawing.Point(4, 22)
        Me.TabpagLibroCompra.Name = "TabpagLibroCompra"
        Me.TabpagLibroCompra.Padding = New System.Windows.Forms.Padding(3)
        Me.TabpagLibroCompra.Size = New System.Drawing.Size(391, 234)
        Me.TabpagLibroCompra.TabIndex = 2
        Me.TabpagLibroCompra.Text = "Vaucher Libro de Compra"
        Me.TabpagLibroCompra.UseVisualStyleBackColor = True
        '
        'dgvVaucherLibroCompra
        '
        Me.dgvVaucherLibroCompra.AllowUserToAddRows = False
        Me.dgvVaucherLibroCompra.AllowUserToDeleteRows = False
        Me.dgvVaucherLibroCompra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVaucherLibroCompra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescripcionC, Me.DebeC, Me.HaberC, Me.TipoC})
        Me.dgvVaucherLibroCompra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVaucherLibroCompra.Location = New System.Drawing.Point(3, 3)
        Me.dgvVaucherLibroCompra.Name = "dgvVaucherLibroCompra"
        Me.dgvVaucherLibroCompra.RowHeadersVisible = False
        Me.dgvVaucherLibroCompra.Size = New System.Drawing.Size(385, 228)
        Me.dgvVaucherLibroCompra.TabIndex = 1
        '
        'TabpagLiquidacion
        '
        Me.TabpagLiquidacion.Controls.Add(Me.dgvVaucherLiquidacion)
        Me.TabpagLiquidacion.Location = New System.Drawing.Point(4, 22)
        Me.TabpagLiquidacion.Name = "TabpagLiquidacion"
        Me.TabpagLiquidacion.Padding = New System.Windows.Forms.Padding(3)
        Me.TabpagLiquidacion.Size = New System.Drawing.Size(391, 234)
        Me.TabpagLiquidacion.TabIndex = 3
        Me.TabpagLiquidacion.Text = "Vaucher Liquidación"
        Me.TabpagLiquidacion.UseVisualStyleBackColor = True
        '
        'dgvVaucherLiquidacion
        '
        Me.dgvVaucherLiquidacion.AllowUserToAddRows = False
        Me.dgvVaucherLiquidacion.AllowUserToDeleteRows = False
        Me.dgvVaucherLiquidacion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVaucherLiquidacion.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescripcionD, Me.DebeD, Me.HaberD, Me.TipoD})
        Me.dgvVaucherLiquidacion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvVaucherLiquidacion.Location = New System.Drawing.Point(3, 3)
        Me.dgvVaucherLiquidacion.Name = "dgvVaucherLiquidacion"
        Me.dgvVaucherLiquidacion.RowHeadersVisible = False
        Me.dgvVaucherLiquidacion.Size = New System.Drawing.Size(385, 228)
        Me.dgvVaucherLiquidacion.TabIndex = 1
        '
        'pnlBotonera
        '
        Me.pnlBotonera.Controls.Add(Me.Botonera)
        Me.pnlBotonera.Location = New System.Drawing.Point(210, 4)
        Me.pnlBotonera.Name = "pnlBotonera"
        Me.pnlBotonera.Size = New System.Drawing.Size(200, 38)
        Me.pnlBotonera.TabIndex = 24
        '
        'Botonera
        '
        Me.Botonera.BackColor = System.Drawing.Color.Transparent
        Me.Botonera.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Botonera.Dock = System.Windows.Forms.DockStyle.Right
        Me.Botonera.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Botonera.GripMargin = New System.Windows.Forms.Padding(0)
        Me.Botonera.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.Botonera.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Imprimir, Me.Buscar, Me.Eliminar, Me.Grabar, Me.Cancelar})
        Me.Botonera.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.Botonera.Location = New System.Drawing.Point(20, 0)
        Me.Botonera.Name = "Botonera"
        Me.Botonera.Padding = New System.Windows.Forms.Padding(0)
        Me.Botonera.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Botonera.Size = New System.Drawing.Size(180, 38)
        Me.Botonera.TabIndex = 8
        '
        'Imprimir
        '
        Me.Imprimir.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Imprimir.Image = CType(resources.GetObject("Imprimir.Image"), System.Drawing.Image)
        Me.Imprimir.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.Size = New System.Drawing.Size(36, 36)
        Me.Imprimir.Text = "ToolStripButton6"
        '
        'Buscar
        '
        Me.Buscar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Buscar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Buscar.Image = CType(resources.GetObject("Buscar.Image"), System.Drawing.Image)
        Me.Buscar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Buscar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Buscar.Name = "Buscar"
        Me.Buscar.Size = New System.Drawing.Size(36, 36)
        Me.Buscar.Text = "ToolStripButton5"
        '
        'Eliminar
        '
        Me.Eliminar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Eliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Eliminar.Image = CType(resources.GetObject("Eliminar.Image"), System.Drawing.Image)
        Me.Eliminar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Eliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Eliminar.Name = "Eliminar"
        Me.Eliminar.Size = New System.Drawing.Size(36, 36)
        Me.Eliminar.Text = "ToolStripButton4"
        '
        'Grabar
        '
        Me.Grabar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Grabar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Grabar.Image = CType(resources.GetObject("Grabar.Image"), System.Drawing.Image)
        Me.Grabar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Grabar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Grabar.Name = "Grabar"
        Me.Grabar.Size = New System.Drawing.Size(36, 36)
        Me.Grabar.Text = "ToolStripButton3"
        '
        'Cancelar
        '
        Me.Cancelar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Cancelar.Image = CType(resources.GetObject("Cancelar.Image"), System.Drawing.Image)
        Me.Cancelar.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Cancelar.Name = "Cancelar"
        Me.Cancelar.Size = New System.Drawing.Size(36, 36)
        Me.Cancelar.Text = "ToolStripButton2"
        '
        'DescripcionD
        '
        Me.DescripcionD.DataPropertyName = "Descripcion"
        Me.DescripcionD.HeaderText = "Nombre Cuenta"
        Me.DescripcionD.Name = "DescripcionD"
        Me.DescripcionD.ReadOnly = True
        Me.DescripcionD.Width = 200
        '
        'DebeD
        '
        Me.DebeD.DataPropertyName = "Debe"
        Me.DebeD.HeaderText = "Debe"
        Me.DebeD.Name = "DebeD"
        Me.DebeD.Width = 80
        '
        'HaberD
        '
        Me.HaberD.DataPropertyName = "Haber"
        Me.HaberD.HeaderText = "Haber"
        Me.HaberD.Name = "HaberD"
        Me.HaberD.Width = 80
        '
        'TipoD
        '
        Me.TipoD.DataPropertyName = "Tipo"
        Me.TipoD.HeaderText = "Tipo"
        Me.TipoD.Name = "TipoD"
        Me.TipoD.ReadOnly = True
        Me.TipoD.Visible = False
        '
        'DescripcionC
        '
        Me.DescripcionC.DataPropertyName = "Descripcion"
        Me.DescripcionC.HeaderText = "Nombre Cuenta"
        Me.DescripcionC.Name = "DescripcionC"
        Me.DescripcionC.ReadOnly = True
        Me.DescripcionC.Width = 200
        '
        'DebeC
        '
        Me.DebeC.DataPropertyName = "Debe"
        Me.DebeC.HeaderText = "Debe"
        Me.DebeC.Name = "DebeC"
        Me.DebeC.Width = 80
        '
        'HaberC
        '
        Me.HaberC.DataPropertyName = "Haber"
        Me.HaberC.HeaderText = "Haber"
        Me.HaberC.Name = "HaberC"
        Me.HaberC.Width = 80
        '
        'TipoC
        '
        Me.TipoC.DataPropertyName = "Tipo"
        Me.TipoC.HeaderText = "Tipo"
        Me.TipoC.Name = "TipoC"
        Me.TipoC.ReadOnly = True
        Me.TipoC.Visible = False
        '
        'DescripcionB
        '
        Me.DescripcionB.DataPropertyName = "Descripcion"
        Me.DescripcionB.HeaderText = "Nombre Cuenta"
        Me.DescripcionB.Name = "DescripcionB"
        Me.DescripcionB.ReadOnly = True
        Me.DescripcionB.Width = 200
        '
        'DebeB
        '
        Me.DebeB.DataPropertyName = "Debe"
        Me.DebeB.HeaderText = "Debe"
        Me.DebeB.Name = "DebeB"
        Me.DebeB.Width = 80
        '
        'HaberB
        '
        Me.HaberB.DataPropertyName = "Haber"
        Me.HaberB.HeaderText = "Haber"
        Me.HaberB.Name = "HaberB"
        Me.HaberB.Width = 80
        '
        'TipoB
        '
        Me.TipoB.DataPropertyName = "Tipo"
        Me.TipoB.HeaderText = "Tipo"
        Me.TipoB.Name = "TipoB"
        Me.TipoB.ReadOnly = True
        Me.TipoB.Visible = False
        '
        'DescripcionA
        '
        Me.DescripcionA.DataPropertyName = "Descripcion"
        Me.DescripcionA.HeaderText = "Nombre Cuenta"
        Me.DescripcionA.Name = "DescripcionA"
        Me.DescripcionA.ReadOnly = True
        Me.DescripcionA.Width = 200
        '
        'DebeA
        '
        Me.DebeA.DataPropertyName = "Debe"
        Me.DebeA.HeaderText = "Debe"
        Me.DebeA.Name = "DebeA"
        Me.DebeA.Width = 80
        '
        'HaberA
        '
        Me.HaberA.DataPropertyName = "Haber"
        Me.HaberA.HeaderText = "Haber"
        Me.HaberA.Name = "HaberA"
        Me.HaberA.Width = 80
        '
        'TipoA
        '
        Me.TipoA.DataPropertyName = "Tipo"
        Me.TipoA.HeaderText = "Tipo"
        Me.TipoA.Name = "TipoA"
        Me.TipoA.ReadOnly = True
        Me.TipoA.Visible = False
        '
        'Cuentas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 324)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlBotonera)
        Me.Name = "Cuentas"
        Me.Text = "Cuentas"
        Me.Panel1.ResumeLayout(False)
        Me.tabCuentas.ResumeLayout(False)
        Me.TabpagCuotas.ResumeLayout(False)
        CType(Me.dgvCuentasCuotas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabpagCAD.ResumeLayout(False)
        CType(Me.dgvVaucherCAD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabpagLibroCompra.ResumeLayout(False)
        CType(Me.dgvVaucherLibroCompra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabpagLiquidacion.ResumeLayout(False)
        CType(Me.dgvVaucherLiquidacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBotonera.ResumeLayout(False)
        Me.pnlBotonera.PerformLayout()
        Me.Botonera.ResumeLayout(False)
        Me.Botonera.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tabCuentas As System.Windows.Forms.TabControl
    Friend WithEvents TabpagCuotas As System.Windows.Forms.TabPage
    Friend WithEvents dgvCuentasCuotas As System.Windows.Forms.DataGridView
    Friend WithEvents TabpagCAD As System.Windows.Forms.TabPage
    Friend WithEvents pnlBotonera As System.Windows.Forms.Panel
    Friend WithEvents Botonera As System.Windows.Forms.ToolStrip
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Eliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabpagLibroCompra As System.Windows.Forms.TabPage
    Friend WithEvents TabpagLiquidacion As System.Windows.Forms.TabPage
    Friend WithEvents dgvVaucherCAD As System.Windows.Forms.DataGridView
    Friend WithEvents dgvVaucherLibroCompra As System.Windows.Forms.DataGridView
    Friend WithEvents dgvVaucherLiquidacion As System.Windows.Forms.DataGridView
    Friend WithEvents DescripcionA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DebeA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HaberA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescripcionB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DebeB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HaberB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescripcionC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DebeC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HaberC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescripcionD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DebeD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HaberD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TipoD As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
