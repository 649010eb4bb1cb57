<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MantCad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MantCad))
        Me.pnlBotonera = New System.Windows.Forms.Panel()
        Me.Botonera = New System.Windows.Forms.ToolStrip()
        Me.Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.Buscar = New System.Windows.Forms.ToolStripButton()
        Me.Eliminar = New System.Windows.Forms.ToolStripButton()
        Me.Grabar = New System.Windows.Forms.ToolStripButton()
        Me.Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtPorcentaje = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.lblValor = New System.Windows.Forms.Label()
        Me.grpIndTpoCal = New System.Windows.Forms.GroupBox()
        Me.chkMontoTotProd = New System.Windows.Forms.CheckBox()
        Me.chkOtrosMontos = New System.Windows.Forms.CheckBox()
        Me.chkLitrosProd = New System.Windows.Forms.CheckBox()
        Me.chkValorFijo = New System.Windows.Forms.CheckBox()
        Me.chkMontoNetoProd = New System.Windows.Forms.CheckBox()
        Me.txtAbreviacion = New System.Windows.Forms.TextBox()
        Me.LblAbreviacion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.chkAbono = New System.Windows.Forms.CheckBox()
        Me.chkCargo = New System.Windows.Forms.CheckBox()
        Me.grpTipo = New System.Windows.Forms.GroupBox()
        Me.pnlBotonera.SuspendLayout()
        Me.Botonera.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpIndTpoCal.SuspendLayout()
        Me.grpTipo.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBotonera
        '
        Me.pnlBotonera.Controls.Add(Me.Botonera)
        Me.pnlBotonera.Location = New System.Drawing.Point(326, 12)
        Me.pnlBotonera.Name = "pnlBotonera"
        Me.pnlBotonera.Size = New System.Drawing.Size(234, 38)
        Me.pnlBotonera.TabIndex = 20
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
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.txtPorcentaje)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtValor)
        Me.Panel2.Controls.Add(Me.lblValor)
        Me.Panel2.Controls.Add(Me.grpIndTpoCal)
        Me.Panel2.Controls.Add(Me.grpTipo)
        Me.Panel2.Controls.Add(Me.txtAbreviacion)
        Me.Panel2.Controls.Add(Me.LblAbreviacion)
        Me.Panel2.Controls.Add(Me.txtDescripcion)
        Me.Panel2.Controls.Add(Me.lblDescripcion)
        Me.Panel2.Controls.Add(Me.txtCodigo)
        Me.Panel2.Controls.Add(Me.lblCodigo)
        Me.Panel2.Location = New System.Drawing.Point(12, 56)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(548, 323)
        Me.Panel2.TabIndex = 22
        '
        'txtPorcentaje
        '
        Me.txtPorcentaje.Location = New System.Drawing.Point(351, 195)
        Me.txtPorcentaje.MaxLength = 5
        Me.txtPorcentaje.Name = "txtPorcentaje"
        Me.txtPorcentaje.Size = New System.Drawing.Size(43, 20)
        Me.txtPorcentaje.TabIndex = 11
        Me.txtPorcentaje.Text = "00000"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(303, 198)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "%"
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(351, 234)
        Me.txtValor.MaxLength = 14
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(154, 20)
        Me.txtValor.TabIndex = 12
        Me.txtValor.Text = "OOOOOOOOOOOOOOOOOO"
        '
        'lblValor
        '
        Me.lblValor.AutoSize = True
        Me.lblValor.ForeColor = System.Drawing.Color.Black
        Me.lblValor.Location = New System.Drawing.Point(303, 237)
        Me.lblValor.Name = "lblValor"
        Me.lblValor.Size = New System.Drawing.Size(31, 13)
        Me.lblValor.TabIndex = 27
        Me.lblValor.Text = "Valor"
        '
        'grpIndTpoCal
        '
        Me.grpIndTpoCal.Controls.Add(Me.chkMontoTotProd)
        Me.grpIndTpoCal.Controls.Add(Me.chkOtrosMontos)
        Me.grpIndTpoCal.Controls.Add(Me.chkLitrosProd)
        Me.grpIndTpoCal.Controls.Add(Me.chkValorFijo)
        Me.grpIndTpoCal.Controls.Add(Me.chkMontoNetoProd)
        Me.grpIndTpoCal.Location = New System.Drawing.Point(22, 172)
        Me.grpIndTpoCal.Name = "grpIndTpoCal"
        Me.grpIndTpoCal.Size = New System.Drawing.Size(259, 134)
        Me.grpIndTpoCal.TabIndex = 6
        Me.grpIndTpoCal.TabStop = False
        Me.grpIndTpoCal.Text = "Indicador Tipo Calculo"
        '
        'chkMontoTotProd
        '
        Me.chkMontoTotProd.AutoSize = True
        Me.chkMontoTotProd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMontoTotProd.Location = New System.Drawing.Point(6, 88)
        Me.chkMontoTotProd.Name = "chkMontoTotProd"
        Me.chkMontoTotProd.Size = New System.Drawing.Size(183, 17)
        Me.chkMontoTotProd.TabIndex = 9
        Me.chkMontoTotProd.Text = "% según Monto Total Producción"
        Me.chkMontoTotProd.UseVisualStyleBackColor = True
        '
        'chkOtrosMontos
        '
        Me.chkOtrosMontos.AutoSize = True
        Me.chkOtrosMontos.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOtrosMontos.Location = New System.Drawing.Point(9, 111)
        Me.chkOtrosMontos.Name = "chkOtrosMontos"
        Me.chkOtrosMontos.Size = New System.Drawing.Size(100, 17)
        Me.chkOtrosMontos.TabIndex = 10
        Me.chkOtrosMontos.Text = "% Otros Montos"
        Me.chkOtrosMontos.UseVisualStyleBackColor = True
        '
        'chkLitrosProd
        '
        Me.chkLitrosProd.AutoSize = True
        Me.chkLitrosProd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLitrosProd.Location = New System.Drawing.Point(6, 42)
        Me.chkLitrosProd.Name = "chkLitrosProd"
        Me.chkLitrosProd.Size = New System.Drawing.Size(166, 17)
        Me.chkLitrosProd.TabIndex = 7
        Me.chkLitrosProd.Text = "% según Litros de Producción"
        Me.chkLitrosProd.UseVisualStyleBackColor = True
        '
        'chkValorFijo
        '
        Me.chkValorFijo.AutoSize = True
        Me.chkValorFijo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkValorFijo.Location = New System.Drawing.Point(6, 19)
        Me.chkValorFijo.Name = "chkValorFijo"
        Me.chkValorFijo.Size = New System.Drawing.Size(69, 17)
        Me.chkValorFijo.TabIndex = 6
        Me.chkValorFijo.Text = "Valor Fijo"
        Me.chkValorFijo.UseVisualStyleBackColor = True
        '
        'chkMontoNetoProd
        '
        Me.chkMontoNetoProd.AutoSize = True
        Me.chkMontoNetoProd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMontoNetoProd.Location = New System.Drawing.Point(6, 65)
        Me.chkMontoNetoProd.Name = "chkMontoNetoProd"
        Me.chkMontoNetoProd.Size = New System.Drawing.Size(182, 17)
        Me.chkMontoNetoProd.TabIndex = 8
        Me.chkMontoNetoProd.Text = "% según Monto Neto Producción"
        Me.chkMontoNetoProd.UseVisualStyleBackColor = True
        '
        'txtAbreviacion
        '
        Me.txtAbreviacion.Location = New System.Drawing.Point(113, 66)
        Me.txtAbreviacion.MaxLength = 20
        Me.txtAbreviacion.Name = "txtAbreviacion"
        Me.txtAbreviacion.Size = New System.Drawing.Size(170, 20)
        Me.txtAbreviacion.TabIndex = 5
        Me.txtAbreviacion.Text = "OOOOOOOOOOOOOOOOOOOO"
        '
        'LblAbreviacion
        '
        Me.LblAbreviacion.AutoSize = True
        Me.LblAbreviacion.ForeColor = System.Drawing.Color.Black
        Me.LblAbreviacion.Location = New System.Drawing.Point(19, 69)
        Me.LblAbreviacion.Name = "LblAbreviacion"
        Me.LblAbreviacion.Size = New System.Drawing.Size(63, 13)
        Me.LblAbreviacion.TabIndex = 21
        Me.LblAbreviacion.Text = "Abreviación"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(113, 42)
        Me.txtDescripcion.MaxLength = 50
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(414, 20)
        Me.txtDescripcion.TabIndex = 4
        Me.txtDescripcion.Text = "OOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOOO"
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.ForeColor = System.Drawing.Color.Black
        Me.lblDescripcion.Location = New System.Drawing.Point(19, 45)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(63, 13)
        Me.lblDescripcion.TabIndex = 19
        Me.lblDescripcion.Text = "Descripción"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(113, 16)
        Me.txtCodigo.MaxLength = 3
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(34, 20)
        Me.txtCodigo.TabIndex = 3
        Me.txtCodigo.Text = "OOO"
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.ForeColor = System.Drawing.Color.Black
        Me.lblCodigo.Location = New System.Drawing.Point(19, 19)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(40, 13)
        Me.lblCodigo.TabIndex = 10
        Me.lblCodigo.Text = "Codigo"
        '
        'chkAbono
        '
        Me.chkAbono.AutoSize = True
        Me.chkAbono.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAbono.Location = New System.Drawing.Point(6, 19)
        Me.chkAbono.Name = "chkAbono"
        Me.chkAbono.Size = New System.Drawing.Size(57, 17)
        Me.chkAbono.TabIndex = 1
        Me.chkAbono.Text = "Abono"
        Me.chkAbono.UseVisualStyleBackColor = True
        '
        'chkCargo
        '
        Me.chkCargo.AutoSize = True
        Me.chkCargo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCargo.Location = New System.Drawing.Point(80, 19)
        Me.chkCargo.Name = "chkCargo"
        Me.chkCargo.Size = New System.Drawing.Size(54, 17)
        Me.chkCargo.TabIndex = 2
        Me.chkCargo.Text = "Cargo"
        Me.chkCargo.UseVisualStyleBackColor = True
        '
        'grpTipo
        '
        Me.grpTipo.Controls.Add(Me.chkCargo)
        Me.grpTipo.Controls.Add(Me.chkAbono)
        Me.grpTipo.Location = New System.Drawing.Point(22, 99)
        Me.grpTipo.Name = "grpTipo"
        Me.grpTipo.Size = New System.Drawing.Size(151, 46)
        Me.grpTipo.TabIndex = 24
        Me.grpTipo.TabStop = False
        '
        'MantCad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(566, 384)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlBotonera)
        Me.Name = "MantCad"
        Me.Text = "Cargos y Abonos Directos"
        Me.pnlBotonera.ResumeLayout(False)
        Me.pnlBotonera.PerformLayout()
        Me.Botonera.ResumeLayout(False)
        Me.Botonera.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpIndTpoCal.ResumeLayout(False)
        Me.grpIndTpoCal.PerformLayout()
        Me.grpTipo.ResumeLayout(False)
        Me.grpTipo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBotonera As System.Windows.Forms.Panel
    Friend WithEvents Botonera As System.Windows.Forms.ToolStrip
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Eliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents txtAbreviacion As System.Windows.Forms.TextBox
    Friend WithEvents LblAbreviacion As System.Windows.Forms.Label
    Friend WithEvents grpIndTpoCal As System.Windows.Forms.GroupBox
    Friend WithEvents chkMontoTotProd As System.Windows.Forms.CheckBox
    Friend WithEvents chkOtrosMontos As System.Windows.Forms.CheckBox
    Friend WithEvents chkLitrosProd As System.Windows.Forms.CheckBox
    Friend WithEvents chkValorFijo As System.Windows.Forms.CheckBox
    Friend WithEvents chkMontoNetoProd As System.Windows.Forms.CheckBox
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents lblValor As System.Windows.Forms.Label
    Friend WithEvents txtPorcentaje As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpTipo As System.Windows.Forms.GroupBox
    Friend WithEvents chkCargo As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbono As System.Windows.Forms.CheckBox
End Class
