<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MantBancos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MantBancos))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtAbreviacion = New System.Windows.Forms.TextBox()
        Me.LblAbreviacion = New System.Windows.Forms.Label()
        Me.chkVigente = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblDescripcion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.pnlBotonera = New System.Windows.Forms.Panel()
        Me.Botonera = New System.Windows.Forms.ToolStrip()
        Me.Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.Buscar = New System.Windows.Forms.ToolStripButton()
        Me.Eliminar = New System.Windows.Forms.ToolStripButton()
        Me.Grabar = New System.Windows.Forms.ToolStripButton()
        Me.Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.Panel1.SuspendLayout()
        Me.pnlBotonera.SuspendLayout()
        Me.Botonera.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.txtAbreviacion)
        Me.Panel1.Controls.Add(Me.LblAbreviacion)
        Me.Panel1.Controls.Add(Me.chkVigente)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.LblDescripcion)
        Me.Panel1.Controls.Add(Me.txtDescripcion)
        Me.Panel1.Controls.Add(Me.txtCodigo)
        Me.Panel1.Location = New System.Drawing.Point(8, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(390, 115)
        Me.Panel1.TabIndex = 20
        '
        'txtAbreviacion
        '
        Me.txtAbreviacion.Location = New System.Drawing.Point(87, 60)
        Me.txtAbreviacion.MaxLength = 10
        Me.txtAbreviacion.Name = "txtAbreviacion"
        Me.txtAbreviacion.Size = New System.Drawing.Size(88, 20)
        Me.txtAbreviacion.TabIndex = 3
        Me.txtAbreviacion.Text = "OOOOOOOOOO"
        '
        'LblAbreviacion
        '
        Me.LblAbreviacion.AutoSize = True
        Me.LblAbreviacion.ForeColor = System.Drawing.Color.Black
        Me.LblAbreviacion.Location = New System.Drawing.Point(18, 63)
        Me.LblAbreviacion.Name = "LblAbreviacion"
        Me.LblAbreviacion.Size = New System.Drawing.Size(63, 13)
        Me.LblAbreviacion.TabIndex = 13
        Me.LblAbreviacion.Text = "Abreviación"
        '
        'chkVigente
        '
        Me.chkVigente.AutoSize = True
        Me.chkVigente.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVigente.Location = New System.Drawing.Point(39, 86)
        Me.chkVigente.Name = "chkVigente"
        Me.chkVigente.Size = New System.Drawing.Size(62, 17)
        Me.chkVigente.TabIndex = 4
        Me.chkVigente.Text = "Vigente"
        Me.chkVigente.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(41, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Código"
        '
        'LblDescripcion
        '
        Me.LblDescripcion.AutoSize = True
        Me.LblDescripcion.ForeColor = System.Drawing.Color.Black
        Me.LblDescripcion.Location = New System.Drawing.Point(18, 37)
        Me.LblDescripcion.Name = "LblDescripcion"
        Me.LblDescripcion.Size = New System.Drawing.Size(63, 13)
        Me.LblDescripcion.TabIndex = 11
        Me.LblDescripcion.Text = "Descripción"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(87, 34)
        Me.txtDescripcion.MaxLength = 35
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(291, 20)
        Me.txtDescripcion.TabIndex = 2
        Me.txtDescripcion.Text = "OOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOO"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(87, 8)
        Me.txtCodigo.MaxLength = 3
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(31, 20)
        Me.txtCodigo.TabIndex = 1
        Me.txtCodigo.Text = "OOO"
        '
        'pnlBotonera
        '
        Me.pnlBotonera.Controls.Add(Me.Botonera)
        Me.pnlBotonera.Location = New System.Drawing.Point(164, 12)
        Me.pnlBotonera.Name = "pnlBotonera"
        Me.pnlBotonera.Size = New System.Drawing.Size(234, 38)
        Me.pnlBotonera.TabIndex = 19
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
        Me.Botonera.Location = New System.Drawing.Point(54, 0)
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
        'MantBancos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 185)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlBotonera)
        Me.Name = "MantBancos"
        Me.Text = "Bancos"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlBotonera.ResumeLayout(False)
        Me.pnlBotonera.PerformLayout()
        Me.Botonera.ResumeLayout(False)
        Me.Botonera.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtAbreviacion As System.Windows.Forms.TextBox
    Friend WithEvents LblAbreviacion As System.Windows.Forms.Label
    Friend WithEvents chkVigente As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents pnlBotonera As System.Windows.Forms.Panel
    Friend WithEvents Botonera As System.Windows.Forms.ToolStrip
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Eliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
End Class
