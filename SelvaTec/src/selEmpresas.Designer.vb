<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class selEmpresas
    Inherits System.Windows.Forms.Form

    'Form invalida a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(selEmpresas))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optDetalle = New System.Windows.Forms.RadioButton()
        Me.optResumen = New System.Windows.Forms.RadioButton()
        Me.chkSistema = New System.Windows.Forms.CheckBox()
        Me.chkSucursal = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkCodigo = New System.Windows.Forms.CheckBox()
        Me.chkAlfabetico = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtHasta = New System.Windows.Forms.TextBox()
        Me.txtDesde = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBotonera = New System.Windows.Forms.Panel()
        Me.Botonera = New System.Windows.Forms.ToolStrip()
        Me.Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.optTodos = New System.Windows.Forms.RadioButton()
        Me.optVigentes = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnlBotonera.SuspendLayout()
        Me.Botonera.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optDetalle)
        Me.GroupBox1.Controls.Add(Me.optResumen)
        Me.GroupBox1.Controls.Add(Me.chkSistema)
        Me.GroupBox1.Controls.Add(Me.chkSucursal)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 54)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(197, 121)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo Informe"
        '
        'optDetalle
        '
        Me.optDetalle.AutoSize = True
        Me.optDetalle.Location = New System.Drawing.Point(25, 40)
        Me.optDetalle.Name = "optDetalle"
        Me.optDetalle.Size = New System.Drawing.Size(70, 17)
        Me.optDetalle.TabIndex = 1
        Me.optDetalle.TabStop = True
        Me.optDetalle.Text = "Detallado"
        Me.optDetalle.UseVisualStyleBackColor = True
        '
        'optResumen
        '
        Me.optResumen.AutoSize = True
        Me.optResumen.Location = New System.Drawing.Point(25, 20)
        Me.optResumen.Name = "optResumen"
        Me.optResumen.Size = New System.Drawing.Size(72, 17)
        Me.optResumen.TabIndex = 0
        Me.optResumen.TabStop = True
        Me.optResumen.Text = "Resumido"
        Me.optResumen.UseVisualStyleBackColor = True
        '
        'chkSistema
        '
        Me.chkSistema.AutoSize = True
        Me.chkSistema.Location = New System.Drawing.Point(46, 84)
        Me.chkSistema.Name = "chkSistema"
        Me.chkSistema.Size = New System.Drawing.Size(128, 17)
        Me.chkSistema.TabIndex = 3
        Me.chkSistema.Text = "Detalle con  Sistemas"
        Me.chkSistema.UseVisualStyleBackColor = True
        '
        'chkSucursal
        '
        Me.chkSucursal.AutoSize = True
        Me.chkSucursal.Location = New System.Drawing.Point(46, 66)
        Me.chkSucursal.Name = "chkSucursal"
        Me.chkSucursal.Size = New System.Drawing.Size(138, 17)
        Me.chkSucursal.TabIndex = 2
        Me.chkSucursal.Text = "Detalle con  Sucursales"
        Me.chkSucursal.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkCodigo)
        Me.GroupBox2.Controls.Add(Me.chkAlfabetico)
        Me.GroupBox2.Location = New System.Drawing.Point(231, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(132, 55)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ordenamiento"
        '
        'chkCodigo
        '
        Me.chkCodigo.AutoSize = True
        Me.chkCodigo.Location = New System.Drawing.Point(24, 34)
        Me.chkCodigo.Name = "chkCodigo"
        Me.chkCodigo.Size = New System.Drawing.Size(59, 17)
        Me.chkCodigo.TabIndex = 5
        Me.chkCodigo.Text = "Código"
        Me.chkCodigo.UseVisualStyleBackColor = True
        '
        'chkAlfabetico
        '
        Me.chkAlfabetico.AutoSize = True
        Me.chkAlfabetico.Location = New System.Drawing.Point(24, 16)
        Me.chkAlfabetico.Name = "chkAlfabetico"
        Me.chkAlfabetico.Size = New System.Drawing.Size(73, 17)
        Me.chkAlfabetico.TabIndex = 4
        Me.chkAlfabetico.Text = "Alfabetico"
        Me.chkAlfabetico.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtHasta)
        Me.GroupBox3.Controls.Add(Me.txtDesde)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 181)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(351, 71)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Selección"
        '
        'txtHasta
        '
        Me.txtHasta.Location = New System.Drawing.Point(65, 42)
        Me.txtHasta.MaxLength = 25
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Size = New System.Drawing.Size(209, 20)
        Me.txtHasta.TabIndex = 7
        Me.txtHasta.Text = "OOOOOOOOOOOOOOOOOOOOOOOOO"
        '
        'txtDesde
        '
        Me.txtDesde.Location = New System.Drawing.Point(65, 19)
        Me.txtDesde.MaxLength = 25
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Size = New System.Drawing.Size(209, 20)
        Me.txtDesde.TabIndex = 6
        Me.txtDesde.Text = "OOOOOOOOOOOOOOOOOOOOOOOOO"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Hasta"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Desde"
        '
        'pnlBotonera
        '
        Me.pnlBotonera.Controls.Add(Me.Botonera)
        Me.pnlBotonera.Location = New System.Drawing.Point(183, 12)
        Me.pnlBotonera.Name = "pnlBotonera"
        Me.pnlBotonera.Size = New System.Drawing.Size(180, 38)
        Me.pnlBotonera.TabIndex = 29
        '
        'Botonera
        '
        Me.Botonera.BackColor = System.Drawing.Color.Transparent
        Me.Botonera.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Botonera.Dock = System.Windows.Forms.DockStyle.Right
        Me.Botonera.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Botonera.GripMargin = New System.Windows.Forms.Padding(0)
        Me.Botonera.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.Botonera.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Imprimir, Me.Cancelar})
        Me.Botonera.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.Botonera.Location = New System.Drawing.Point(108, 0)
        Me.Botonera.Name = "Botonera"
        Me.Botonera.Padding = New System.Windows.Forms.Padding(0)
        Me.Botonera.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.Botonera.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Botonera.Size = New System.Drawing.Size(72, 38)
        Me.Botonera.TabIndex = 0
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
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.optTodos)
        Me.GroupBox4.Controls.Add(Me.optVigentes)
        Me.GroupBox4.Location = New System.Drawing.Point(231, 56)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(132, 61)
        Me.GroupBox4.TabIndex = 30
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Vigencia"
        '
        'optTodos
        '
        Me.optTodos.AutoSize = True
        Me.optTodos.Location = New System.Drawing.Point(24, 38)
        Me.optTodos.Name = "optTodos"
        Me.optTodos.Size = New System.Drawing.Size(55, 17)
        Me.optTodos.TabIndex = 3
        Me.optTodos.TabStop = True
        Me.optTodos.Text = "Todos"
        Me.optTodos.UseVisualStyleBackColor = True
        '
        'optVigentes
        '
        Me.optVigentes.AutoSize = True
        Me.optVigentes.Location = New System.Drawing.Point(24, 18)
        Me.optVigentes.Name = "optVigentes"
        Me.optVigentes.Size = New System.Drawing.Size(90, 17)
        Me.optVigentes.TabIndex = 2
        Me.optVigentes.TabStop = True
        Me.optVigentes.Text = "Solo Vigentes"
        Me.optVigentes.UseVisualStyleBackColor = True
        '
        'selEmpresas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(368, 258)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.pnlBotonera)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "selEmpresas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seleccion Información de Empresas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.pnlBotonera.ResumeLayout(False)
        Me.pnlBotonera.PerformLayout()
        Me.Botonera.ResumeLayout(False)
        Me.Botonera.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSistema As System.Windows.Forms.CheckBox
    Friend WithEvents chkSucursal As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCodigo As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlfabetico As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtHasta As System.Windows.Forms.TextBox
    Friend WithEvents txtDesde As System.Windows.Forms.TextBox
    Friend WithEvents optDetalle As System.Windows.Forms.RadioButton
    Friend WithEvents optResumen As System.Windows.Forms.RadioButton
    Friend WithEvents pnlBotonera As System.Windows.Forms.Panel
    Friend WithEvents Botonera As System.Windows.Forms.ToolStrip
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents optTodos As System.Windows.Forms.RadioButton
    Friend WithEvents optVigentes As System.Windows.Forms.RadioButton
End Class
