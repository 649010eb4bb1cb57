<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class infLibCompra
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(infLibCompra))
        Me.txtQuincena = New System.Windows.Forms.TextBox()
        Me.txtPeriodo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBotonera = New System.Windows.Forms.Panel()
        Me.Botonera = New System.Windows.Forms.ToolStrip()
        Me.Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.Buscar = New System.Windows.Forms.ToolStripButton()
        Me.Eliminar = New System.Windows.Forms.ToolStripButton()
        Me.Grabar = New System.Windows.Forms.ToolStripButton()
        Me.Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.pnlBotonera.SuspendLayout()
        Me.Botonera.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtQuincena
        '
        Me.txtQuincena.Location = New System.Drawing.Point(275, 88)
        Me.txtQuincena.MaxLength = 1
        Me.txtQuincena.Name = "txtQuincena"
        Me.txtQuincena.Size = New System.Drawing.Size(18, 20)
        Me.txtQuincena.TabIndex = 12
        Me.txtQuincena.Text = "0"
        '
        'txtPeriodo
        '
        Me.txtPeriodo.Location = New System.Drawing.Point(106, 88)
        Me.txtPeriodo.MaxLength = 6
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.Size = New System.Drawing.Size(50, 20)
        Me.txtPeriodo.TabIndex = 11
        Me.txtPeriodo.Text = "0000-00"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(197, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Nro Quincena"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(55, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Periodo"
        '
        'pnlBotonera
        '
        Me.pnlBotonera.Controls.Add(Me.Botonera)
        Me.pnlBotonera.Location = New System.Drawing.Point(170, 12)
        Me.pnlBotonera.Name = "pnlBotonera"
        Me.pnlBotonera.Size = New System.Drawing.Size(186, 38)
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
        Me.Botonera.Location = New System.Drawing.Point(6, 0)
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
        'infLibCompra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 125)
        Me.Controls.Add(Me.pnlBotonera)
        Me.Controls.Add(Me.txtQuincena)
        Me.Controls.Add(Me.txtPeriodo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "infLibCompra"
        Me.Text = "Libro Compra"
        Me.pnlBotonera.ResumeLayout(False)
        Me.pnlBotonera.PerformLayout()
        Me.Botonera.ResumeLayout(False)
        Me.Botonera.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtQuincena As System.Windows.Forms.TextBox
    Friend WithEvents txtPeriodo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlBotonera As System.Windows.Forms.Panel
    Friend WithEvents Botonera As System.Windows.Forms.ToolStrip
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Eliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
End Class
