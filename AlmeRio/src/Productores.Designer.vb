<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Productores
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Productores))
        Me.pnlBotonera = New System.Windows.Forms.Panel
        Me.Botonera = New System.Windows.Forms.ToolStrip
        Me.Imprimir = New System.Windows.Forms.ToolStripButton
        Me.Buscar = New System.Windows.Forms.ToolStripButton
        Me.Eliminar = New System.Windows.Forms.ToolStripButton
        Me.Grabar = New System.Windows.Forms.ToolStripButton
        Me.Cancelar = New System.Windows.Forms.ToolStripButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtMail = New System.Windows.Forms.TextBox
        Me.txtCodigo = New System.Windows.Forms.TextBox
        Me.txtDireccion = New System.Windows.Forms.TextBox
        Me.LblDireccion = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkVigente = New System.Windows.Forms.CheckBox
        Me.txtRut = New System.Windows.Forms.TextBox
        Me.lblRut = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtRazonSocial = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboComuna = New System.Windows.Forms.ComboBox
        Me.txtFono = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cboCiudad = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtMail4 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtMail3 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtMail2 = New System.Windows.Forms.TextBox
        Me.txtFechaMod = New System.Windows.Forms.TextBox
        Me.lblFechaMod = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkAComision = New System.Windows.Forms.CheckBox
        Me.chkLiq = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdBuscarClteRem = New System.Windows.Forms.Button
        Me.dgvProductores = New System.Windows.Forms.DataGridView
        Me.CODIGO_RELACIONADO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RUT_RELACIONADO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PROD_RAZON_SOCIAL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PROD_ID_RELACIONADO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PRPR_ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dgvBancarios = New System.Windows.Forms.DataGridView
        Me.CTBA_NRO_CUENTA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TPCB_ID = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.BANC_ID = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.CTBA_ID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkLiboxPlantas = New System.Windows.Forms.CheckedListBox
        Me.chkEntregaDirecta = New System.Windows.Forms.CheckBox
        Me.pnlBotonera.SuspendLayout()
        Me.Botonera.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvProductores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvBancarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBotonera
        '
        Me.pnlBotonera.Controls.Add(Me.Botonera)
        Me.pnlBotonera.Location = New System.Drawing.Point(619, 12)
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
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(39, 91)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "E-Mail 1"
        '
        'txtMail
        '
        Me.txtMail.Location = New System.Drawing.Point(86, 88)
        Me.txtMail.MaxLength = 100
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(744, 20)
        Me.txtMail.TabIndex = 9
        Me.txtMail.Text = "00000000000000000000000000000000000000000000000000" & _
            "00000000000000000000000000000000000000000000000000"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(87, 8)
        Me.txtCodigo.MaxLength = 6
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(72, 20)
        Me.txtCodigo.TabIndex = 1
        Me.txtCodigo.Text = "OOOOOO"
        '
        'txtDireccion
        '
        Me.txtDireccion.Location = New System.Drawing.Point(87, 34)
        Me.txtDireccion.MaxLength = 100
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(743, 20)
        Me.txtDireccion.TabIndex = 4
        Me.txtDireccion.Text = "00000000000000000000000000000000000000000000000000" & _
            "00000000000000000000000000000000000000000000000000"
        '
        'LblDireccion
        '
        Me.LblDireccion.AutoSize = True
        Me.LblDireccion.ForeColor = System.Drawing.Color.Black
        Me.LblDireccion.Location = New System.Drawing.Point(29, 37)
        Me.LblDireccion.Name = "LblDireccion"
        Me.LblDireccion.Size = New System.Drawing.Size(52, 13)
        Me.LblDireccion.TabIndex = 11
        Me.LblDireccion.Text = "Dirección"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(41, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Codigó"
        '
        'chkVigente
        '
        Me.chkVigente.AutoSize = True
        Me.chkVigente.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVigente.Location = New System.Drawing.Point(228, 63)
        Me.chkVigente.Name = "chkVigente"
        Me.chkVigente.Size = New System.Drawing.Size(62, 17)
        Me.chkVigente.TabIndex = 6
        Me.chkVigente.Text = "Vigente"
        Me.chkVigente.UseVisualStyleBackColor = True
        '
        'txtRut
        '
        Me.txtRut.Location = New System.Drawing.Point(209, 8)
        Me.txtRut.MaxLength = 10
        Me.txtRut.Name = "txtRut"
        Me.txtRut.Size = New System.Drawing.Size(81, 20)
        Me.txtRut.TabIndex = 2
        Me.txtRut.Text = "00000000-0"
        '
        'lblRut
        '
        Me.lblRut.AutoSize = True
        Me.lblRut.ForeColor = System.Drawing.Color.Black
        Me.lblRut.Location = New System.Drawing.Point(179, 11)
        Me.lblRut.Name = "lblRut"
        Me.lblRut.Size = New System.Drawing.Size(24, 13)
        Me.lblRut.TabIndex = 16
        Me.lblRut.Text = "Rut"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(603, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Ciudad"
        '
        'txtRazonSocial
        '
        Me.txtRazonSocial.Location = New System.Drawing.Point(389, 8)
        Me.txtRazonSocial.MaxLength = 60
        Me.txtRazonSocial.Name = "txtRazonSocial"
        Me.txtRazonSocial.Size = New System.Drawing.Size(441, 20)
        Me.txtRazonSocial.TabIndex = 3
        Me.txtRazonSocial.Text = "00000000000000000000000000000000000000000000000000" & _
            "0000000000"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(337, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Comuna"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(313, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Razón Social"
        '
        'cboComuna
        '
        Me.cboComuna.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboComuna.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboComuna.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComuna.FormattingEnabled = True
        Me.cboComuna.Location = New System.Drawing.Point(389, 59)
        Me.cboComuna.Name = "cboComuna"
        Me.cboComuna.Size = New System.Drawing.Size(172, 21)
        Me.cboComuna.TabIndex = 7
        '
        'txtFono
        '
        Me.txtFono.Location = New System.Drawing.Point(86, 60)
        Me.txtFono.MaxLength = 20
        Me.txtFono.Name = "txtFono"
        Me.txtFono.Size = New System.Drawing.Size(97, 20)
        Me.txtFono.TabIndex = 5
        Me.txtFono.Text = "+56 32 2 121212"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(31, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Teléfono"
        '
        'cboCiudad
        '
        Me.cboCiudad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCiudad.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCiudad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCiudad.FormattingEnabled = True
        Me.cboCiudad.Location = New System.Drawing.Point(649, 60)
        Me.cboCiudad.Name = "cboCiudad"
        Me.cboCiudad.Size = New System.Drawing.Size(181, 21)
        Me.cboCiudad.TabIndex = 8
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtMail4)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtMail3)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txtMail2)
        Me.Panel1.Controls.Add(Me.txtFechaMod)
        Me.Panel1.Controls.Add(Me.lblFechaMod)
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.cboCiudad)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtFono)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtMail)
        Me.Panel1.Controls.Add(Me.cboComuna)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtRazonSocial)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lblRut)
        Me.Panel1.Controls.Add(Me.txtRut)
        Me.Panel1.Controls.Add(Me.chkVigente)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.LblDireccion)
        Me.Panel1.Controls.Add(Me.txtDireccion)
        Me.Panel1.Controls.Add(Me.txtCodigo)
        Me.Panel1.Location = New System.Drawing.Point(12, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(841, 543)
        Me.Panel1.TabIndex = 20
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(39, 166)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 106
        Me.Label8.Text = "E-Mail 4"
        '
        'txtMail4
        '
        Me.txtMail4.Location = New System.Drawing.Point(86, 163)
        Me.txtMail4.MaxLength = 100
        Me.txtMail4.Name = "txtMail4"
        Me.txtMail4.Size = New System.Drawing.Size(744, 20)
        Me.txtMail4.TabIndex = 105
        Me.txtMail4.Text = "00000000000000000000000000000000000000000000000000" & _
            "00000000000000000000000000000000000000000000000000"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(39, 143)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 104
        Me.Label7.Text = "E-Mail 3"
        '
        'txtMail3
        '
        Me.txtMail3.Location = New System.Drawing.Point(86, 140)
        Me.txtMail3.MaxLength = 100
        Me.txtMail3.Name = "txtMail3"
        Me.txtMail3.Size = New System.Drawing.Size(744, 20)
        Me.txtMail3.TabIndex = 103
        Me.txtMail3.Text = "00000000000000000000000000000000000000000000000000" & _
            "00000000000000000000000000000000000000000000000000"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(40, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 102
        Me.Label5.Text = "E-Mail 2"
        '
        'txtMail2
        '
        Me.txtMail2.Location = New System.Drawing.Point(87, 114)
        Me.txtMail2.MaxLength = 100
        Me.txtMail2.Name = "txtMail2"
        Me.txtMail2.Size = New System.Drawing.Size(744, 20)
        Me.txtMail2.TabIndex = 101
        Me.txtMail2.Text = "00000000000000000000000000000000000000000000000000" & _
            "00000000000000000000000000000000000000000000000000"
        '
        'txtFechaMod
        '
        Me.txtFechaMod.Location = New System.Drawing.Point(753, 208)
        Me.txtFechaMod.Name = "txtFechaMod"
        Me.txtFechaMod.ReadOnly = True
        Me.txtFechaMod.Size = New System.Drawing.Size(67, 20)
        Me.txtFechaMod.TabIndex = 100
        Me.txtFechaMod.Text = "0000000000"
        '
        'lblFechaMod
        '
        Me.lblFechaMod.AutoSize = True
        Me.lblFechaMod.Location = New System.Drawing.Point(648, 211)
        Me.lblFechaMod.Name = "lblFechaMod"
        Me.lblFechaMod.Size = New System.Drawing.Size(99, 13)
        Me.lblFechaMod.TabIndex = 98
        Me.lblFechaMod.Text = "Última Modificación"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkAComision)
        Me.GroupBox4.Controls.Add(Me.chkLiq)
        Me.GroupBox4.Location = New System.Drawing.Point(373, 189)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(234, 44)
        Me.GroupBox4.TabIndex = 97
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tipo de Cobranza "
        '
        'chkAComision
        '
        Me.chkAComision.AutoSize = True
        Me.chkAComision.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAComision.Location = New System.Drawing.Point(108, 18)
        Me.chkAComision.Name = "chkAComision"
        Me.chkAComision.Size = New System.Drawing.Size(100, 17)
        Me.chkAComision.TabIndex = 11
        Me.chkAComision.Text = "Aplica Comisión"
        Me.chkAComision.UseVisualStyleBackColor = True
        '
        'chkLiq
        '
        Me.chkLiq.AutoSize = True
        Me.chkLiq.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLiq.Location = New System.Drawing.Point(10, 21)
        Me.chkLiq.Name = "chkLiq"
        Me.chkLiq.Size = New System.Drawing.Size(80, 17)
        Me.chkLiq.TabIndex = 10
        Me.chkLiq.Text = "Liquidación"
        Me.chkLiq.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdBuscarClteRem)
        Me.GroupBox3.Controls.Add(Me.dgvProductores)
        Me.GroupBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.GroupBox3.Location = New System.Drawing.Point(373, 247)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(457, 288)
        Me.GroupBox3.TabIndex = 96
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Clientes o Deudores Asociados"
        '
        'cmdBuscarClteRem
        '
        Me.cmdBuscarClteRem.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdBuscarClteRem.Image = CType(resources.GetObject("cmdBuscarClteRem.Image"), System.Drawing.Image)
        Me.cmdBuscarClteRem.Location = New System.Drawing.Point(429, 260)
        Me.cmdBuscarClteRem.Name = "cmdBuscarClteRem"
        Me.cmdBuscarClteRem.Size = New System.Drawing.Size(22, 22)
        Me.cmdBuscarClteRem.TabIndex = 123
        Me.cmdBuscarClteRem.UseVisualStyleBackColor = True
        '
        'dgvProductores
        '
        Me.dgvProductores.AllowUserToDeleteRows = False
        Me.dgvProductores.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvProductores.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProductores.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CODIGO_RELACIONADO, Me.RUT_RELACIONADO, Me.PROD_RAZON_SOCIAL, Me.PROD_ID_RELACIONADO, Me.PRPR_ID})
        Me.dgvProductores.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgvProductores.Location = New System.Drawing.Point(10, 19)
        Me.dgvProductores.MultiSelect = False
        Me.dgvProductores.Name = "dgvProductores"
        Me.dgvProductores.RowHeadersVisible = False
        Me.dgvProductores.Size = New System.Drawing.Size(441, 237)
        Me.dgvProductores.TabIndex = 13
        '
        'CODIGO_RELACIONADO
        '
        Me.CODIGO_RELACIONADO.DataPropertyName = "PROD_CODIGO"
        Me.CODIGO_RELACIONADO.HeaderText = "Codigo"
        Me.CODIGO_RELACIONADO.Name = "CODIGO_RELACIONADO"
        Me.CODIGO_RELACIONADO.Width = 70
        '
        'RUT_RELACIONADO
        '
        Me.RUT_RELACIONADO.DataPropertyName = "RUT_RELACIONADO"
        Me.RUT_RELACIONADO.HeaderText = "Rut"
        Me.RUT_RELACIONADO.Name = "RUT_RELACIONADO"
        Me.RUT_RELACIONADO.Width = 80
        '
        'PROD_RAZON_SOCIAL
        '
        Me.PROD_RAZON_SOCIAL.DataPropertyName = "PROD_RAZON_SOCIAL"
        Me.PROD_RAZON_SOCIAL.HeaderText = "Razon Social"
        Me.PROD_RAZON_SOCIAL.Name = "PROD_RAZON_SOCIAL"
        Me.PROD_RAZON_SOCIAL.ReadOnly = True
        Me.PROD_RAZON_SOCIAL.Width = 260
        '
        'PROD_ID_RELACIONADO
        '
        Me.PROD_ID_RELACIONADO.DataPropertyName = "PROD_ID_RELACIONADO"
        Me.PROD_ID_RELACIONADO.HeaderText = "ID"
        Me.PROD_ID_RELACIONADO.Name = "PROD_ID_RELACIONADO"
        Me.PROD_ID_RELACIONADO.Visible = False
        '
        'PRPR_ID
        '
        Me.PRPR_ID.DataPropertyName = "PRPR_ID"
        Me.PRPR_ID.HeaderText = "PRPR_ID"
        Me.PRPR_ID.Name = "PRPR_ID"
        Me.PRPR_ID.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvBancarios)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 351)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(366, 184)
        Me.GroupBox1.TabIndex = 95
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cuentas Bancarias"
        '
        'dgvBancarios
        '
        Me.dgvBancarios.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvBancarios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBancarios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CTBA_NRO_CUENTA, Me.TPCB_ID, Me.BANC_ID, Me.CTBA_ID})
        Me.dgvBancarios.Location = New System.Drawing.Point(6, 19)
        Me.dgvBancarios.MultiSelect = False
        Me.dgvBancarios.Name = "dgvBancarios"
        Me.dgvBancarios.RowHeadersVisible = False
        Me.dgvBancarios.Size = New System.Drawing.Size(352, 159)
        Me.dgvBancarios.TabIndex = 14
        '
        'CTBA_NRO_CUENTA
        '
        Me.CTBA_NRO_CUENTA.DataPropertyName = "CTBA_NRO_CUENTA"
        Me.CTBA_NRO_CUENTA.HeaderText = "Nro"
        Me.CTBA_NRO_CUENTA.MaxInputLength = 20
        Me.CTBA_NRO_CUENTA.Name = "CTBA_NRO_CUENTA"
        Me.CTBA_NRO_CUENTA.Width = 80
        '
        'TPCB_ID
        '
        Me.TPCB_ID.DataPropertyName = "TPCB_ID"
        Me.TPCB_ID.HeaderText = "Tipo Cuenta"
        Me.TPCB_ID.Name = "TPCB_ID"
        Me.TPCB_ID.Width = 120
        '
        'BANC_ID
        '
        Me.BANC_ID.DataPropertyName = "BANC_ID"
        Me.BANC_ID.HeaderText = "Banco"
        Me.BANC_ID.Name = "BANC_ID"
        Me.BANC_ID.Width = 130
        '
        'CTBA_ID
        '
        Me.CTBA_ID.DataPropertyName = "CTBA_ID"
        Me.CTBA_ID.HeaderText = "CTBA_ID"
        Me.CTBA_ID.Name = "CTBA_ID"
        Me.CTBA_ID.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkLiboxPlantas)
        Me.GroupBox2.Controls.Add(Me.chkEntregaDirecta)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 189)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(358, 161)
        Me.GroupBox2.TabIndex = 90
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Plantas"
        '
        'chkLiboxPlantas
        '
        Me.chkLiboxPlantas.FormattingEnabled = True
        Me.chkLiboxPlantas.Location = New System.Drawing.Point(6, 12)
        Me.chkLiboxPlantas.Name = "chkLiboxPlantas"
        Me.chkLiboxPlantas.Size = New System.Drawing.Size(346, 124)
        Me.chkLiboxPlantas.TabIndex = 12
        '
        'chkEntregaDirecta
        '
        Me.chkEntregaDirecta.AutoSize = True
        Me.chkEntregaDirecta.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEntregaDirecta.Location = New System.Drawing.Point(205, 139)
        Me.chkEntregaDirecta.Name = "chkEntregaDirecta"
        Me.chkEntregaDirecta.Size = New System.Drawing.Size(147, 17)
        Me.chkEntregaDirecta.TabIndex = 92
        Me.chkEntregaDirecta.Text = "Entrega Directa a Plantas"
        Me.chkEntregaDirecta.UseVisualStyleBackColor = True
        '
        'Productores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 601)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlBotonera)
        Me.Name = "Productores"
        Me.Text = "Productores"
        Me.pnlBotonera.ResumeLayout(False)
        Me.pnlBotonera.PerformLayout()
        Me.Botonera.ResumeLayout(False)
        Me.Botonera.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvProductores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvBancarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBotonera As System.Windows.Forms.Panel
    Friend WithEvents Botonera As System.Windows.Forms.ToolStrip
    Friend WithEvents Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buscar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Eliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtMail As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents txtDireccion As System.Windows.Forms.TextBox
    Friend WithEvents LblDireccion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkVigente As System.Windows.Forms.CheckBox
    Friend WithEvents txtRut As System.Windows.Forms.TextBox
    Friend WithEvents lblRut As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRazonSocial As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboComuna As System.Windows.Forms.ComboBox
    Friend WithEvents txtFono As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboCiudad As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkLiq As System.Windows.Forms.CheckBox
    Friend WithEvents chkEntregaDirecta As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkLiboxPlantas As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvProductores As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvBancarios As System.Windows.Forms.DataGridView
    Friend WithEvents cmdBuscarClteRem As System.Windows.Forms.Button
    Friend WithEvents lblFechaMod As System.Windows.Forms.Label
    Friend WithEvents txtFechaMod As System.Windows.Forms.TextBox
    Friend WithEvents CODIGO_RELACIONADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RUT_RELACIONADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PROD_RAZON_SOCIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PROD_ID_RELACIONADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PRPR_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMail3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMail2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMail4 As System.Windows.Forms.TextBox
    Friend WithEvents chkAComision As System.Windows.Forms.CheckBox
    Friend WithEvents CTBA_NRO_CUENTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TPCB_ID As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents BANC_ID As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents CTBA_ID As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
