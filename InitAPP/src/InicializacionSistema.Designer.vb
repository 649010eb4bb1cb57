<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InicializacionSistema
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InicializacionSistema))
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.lblTexto = New System.Windows.Forms.Label
        Me.PanelInicial = New System.Windows.Forms.Panel
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdSiguiente1 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblInicial = New System.Windows.Forms.Label
        Me.PanelKey = New System.Windows.Forms.Panel
        Me.cboCiudad = New System.Windows.Forms.ComboBox
        Me.cboPais = New System.Windows.Forms.ComboBox
        Me.txtGiro = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtKey = New System.Windows.Forms.MaskedTextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtRut = New System.Windows.Forms.TextBox
        Me.txtDV = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtMailContacto = New System.Windows.Forms.TextBox
        Me.txtContacto = New System.Windows.Forms.TextBox
        Me.txtTelefono = New System.Windows.Forms.TextBox
        Me.txtCiudad = New System.Windows.Forms.TextBox
        Me.txtPais = New System.Windows.Forms.TextBox
        Me.txtDireccion = New System.Windows.Forms.TextBox
        Me.txtRazonSocial = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdAnterior2 = New System.Windows.Forms.Button
        Me.cmdCancelar2 = New System.Windows.Forms.Button
        Me.cmdSiguiente2 = New System.Windows.Forms.Button
        Me.PanelConexion = New System.Windows.Forms.Panel
        Me.grpUbicacion = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtUbicacion = New System.Windows.Forms.TextBox
        Me.txtSvr = New System.Windows.Forms.TextBox
        Me.txtPWD = New System.Windows.Forms.TextBox
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.txtBD = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.cmdAnterio3 = New System.Windows.Forms.Button
        Me.cmdCancelar3 = New System.Windows.Forms.Button
        Me.cmdContinuar3 = New System.Windows.Forms.Button
        Me.cmdFinalizar = New System.Windows.Forms.Button
        Me.PanelFinalizar = New System.Windows.Forms.Panel
        Me.lblProceso = New System.Windows.Forms.Label
        Me.BarraP = New System.Windows.Forms.PictureBox
        Me.chktblGral = New System.Windows.Forms.CheckBox
        Me.chkConf = New System.Windows.Forms.CheckBox
        Me.chkFun = New System.Windows.Forms.CheckBox
        Me.chkSP = New System.Windows.Forms.CheckBox
        Me.chkTablas = New System.Windows.Forms.CheckBox
        Me.chkBD = New System.Windows.Forms.CheckBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInicial.SuspendLayout()
        Me.PanelKey.SuspendLayout()
        Me.PanelConexion.SuspendLayout()
        Me.grpUbicacion.SuspendLayout()
        Me.PanelFinalizar.SuspendLayout()
        CType(Me.BarraP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.InitialImage = Nothing
        Me.Image1.Location = New System.Drawing.Point(8, 8)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(268, 108)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image1.TabIndex = 8
        Me.Image1.TabStop = False
        '
        'lblTexto
        '
        Me.lblTexto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTexto.Font = New System.Drawing.Font("Verdana", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexto.Location = New System.Drawing.Point(306, 8)
        Me.lblTexto.Name = "lblTexto"
        Me.lblTexto.Size = New System.Drawing.Size(410, 108)
        Me.lblTexto.TabIndex = 9
        Me.lblTexto.Text = "IXTADOR Solutions Ltda. le da las gracias por confiar en nuestros productos, en donde" & _
            " estamos seguros le dará solución a todos sus requerimientos."
        Me.lblTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelInicial
        '
        Me.PanelInicial.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelInicial.Controls.Add(Me.cmdCancelar)
        Me.PanelInicial.Controls.Add(Me.cmdSiguiente1)
        Me.PanelInicial.Controls.Add(Me.Label2)
        Me.PanelInicial.Controls.Add(Me.Label1)
        Me.PanelInicial.Controls.Add(Me.lblInicial)
        Me.PanelInicial.Location = New System.Drawing.Point(15, 130)
        Me.PanelInicial.Name = "PanelInicial"
        Me.PanelInicial.Size = New System.Drawing.Size(709, 331)
        Me.PanelInicial.TabIndex = 10
        Me.PanelInicial.Visible = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(580, 298)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(109, 22)
        Me.cmdCancelar.TabIndex = 14
        Me.cmdCancelar.Text = "Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'cmdSiguiente1
        '
        Me.cmdSiguiente1.Location = New System.Drawing.Point(454, 298)
        Me.cmdSiguiente1.Name = "cmdSiguiente1"
        Me.cmdSiguiente1.Size = New System.Drawing.Size(109, 22)
        Me.cmdSiguiente1.TabIndex = 13
        Me.cmdSiguiente1.Text = "Continuar"
        Me.cmdSiguiente1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(129, 168)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Advertencia:"
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(214, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(410, 59)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'lblInicial
        '
        Me.lblInicial.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblInicial.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInicial.Location = New System.Drawing.Point(166, 67)
        Me.lblInicial.Name = "lblInicial"
        Me.lblInicial.Size = New System.Drawing.Size(410, 48)
        Me.lblInicial.TabIndex = 10
        Me.lblInicial.Text = "Usted esta a punto de configurar su software para el uso cotidiano dentro de su e" & _
            "mpresa, para lo cual debe llenar la información solicitada para un buen funciona" & _
            "miento de este."
        '
        'PanelKey
        '
        Me.PanelKey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelKey.Controls.Add(Me.cboCiudad)
        Me.PanelKey.Controls.Add(Me.cboPais)
        Me.PanelKey.Controls.Add(Me.txtGiro)
        Me.PanelKey.Controls.Add(Me.Label16)
        Me.PanelKey.Controls.Add(Me.txtKey)
        Me.PanelKey.Controls.Add(Me.Label12)
        Me.PanelKey.Controls.Add(Me.txtRut)
        Me.PanelKey.Controls.Add(Me.txtDV)
        Me.PanelKey.Controls.Add(Me.Label11)
        Me.PanelKey.Controls.Add(Me.txtMailContacto)
        Me.PanelKey.Controls.Add(Me.txtContacto)
        Me.PanelKey.Controls.Add(Me.txtTelefono)
        Me.PanelKey.Controls.Add(Me.txtCiudad)
        Me.PanelKey.Controls.Add(Me.txtPais)
        Me.PanelKey.Controls.Add(Me.txtDireccion)
        Me.PanelKey.Controls.Add(Me.txtRazonSocial)
        Me.PanelKey.Controls.Add(Me.Label10)
        Me.PanelKey.Controls.Add(Me.Label9)
        Me.PanelKey.Controls.Add(Me.Label8)
        Me.PanelKey.Controls.Add(Me.Label7)
        Me.PanelKey.Controls.Add(Me.Label6)
        Me.PanelKey.Controls.Add(Me.Label5)
        Me.PanelKey.Controls.Add(Me.Label4)
        Me.PanelKey.Controls.Add(Me.Label3)
        Me.PanelKey.Controls.Add(Me.cmdAnterior2)
        Me.PanelKey.Controls.Add(Me.cmdCancelar2)
        Me.PanelKey.Controls.Add(Me.cmdSiguiente2)
        Me.PanelKey.Location = New System.Drawing.Point(20, 113)
        Me.PanelKey.Name = "PanelKey"
        Me.PanelKey.Size = New System.Drawing.Size(709, 331)
        Me.PanelKey.TabIndex = 11
        Me.PanelKey.Visible = False
        '
        'cboCiudad
        '
        Me.cboCiudad.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCiudad.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCiudad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCiudad.FormattingEnabled = True
        Me.cboCiudad.Location = New System.Drawing.Point(169, 148)
        Me.cboCiudad.Name = "cboCiudad"
        Me.cboCiudad.Size = New System.Drawing.Size(213, 21)
        Me.cboCiudad.TabIndex = 6
        '
        'cboPais
        '
        Me.cboPais.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPais.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPais.FormattingEnabled = True
        Me.cboPais.Location = New System.Drawing.Point(169, 121)
        Me.cboPais.Name = "cboPais"
        Me.cboPais.Size = New System.Drawing.Size(304, 21)
        Me.cboPais.TabIndex = 5
        '
        'txtGiro
        '
        Me.txtGiro.Location = New System.Drawing.Point(169, 71)
        Me.txtGiro.MaxLength = 60
        Me.txtGiro.Name = "txtGiro"
        Me.txtGiro.Size = New System.Drawing.Size(485, 20)
        Me.txtGiro.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(135, 74)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(26, 13)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Giro"
        '
        'txtKey
        '
        Me.txtKey.Location = New System.Drawing.Point(169, 262)
        Me.txtKey.Mask = "AAAAAA-AAAAAA-AAAAAA-AAAAAA-AAAAAA"
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(248, 20)
        Me.txtKey.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(64, 265)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(97, 13)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "Clave del Producto"
        '
        'txtRut
        '
        Me.txtRut.Location = New System.Drawing.Point(169, 20)
        Me.txtRut.MaxLength = 9
        Me.txtRut.Name = "txtRut"
        Me.txtRut.Size = New System.Drawing.Size(78, 20)
        Me.txtRut.TabIndex = 0
        '
        'txtDV
        '
        Me.txtDV.Location = New System.Drawing.Point(254, 20)
        Me.txtDV.MaxLength = 1
        Me.txtDV.Name = "txtDV"
        Me.txtDV.Size = New System.Drawing.Size(19, 20)
        Me.txtDV.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(244, 19)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(15, 20)
        Me.Label11.TabIndex = 32
        Me.Label11.Text = "-"
        '
        'txtMailContacto
        '
        Me.txtMailContacto.Location = New System.Drawing.Point(169, 227)
        Me.txtMailContacto.MaxLength = 60
        Me.txtMailContacto.Name = "txtMailContacto"
        Me.txtMailContacto.Size = New System.Drawing.Size(335, 20)
        Me.txtMailContacto.TabIndex = 9
        '
        'txtContacto
        '
        Me.txtContacto.Location = New System.Drawing.Point(169, 201)
        Me.txtContacto.MaxLength = 60
        Me.txtContacto.Name = "txtContacto"
        Me.txtContacto.Size = New System.Drawing.Size(335, 20)
        Me.txtContacto.TabIndex = 8
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(169, 175)
        Me.txtTelefono.MaxLength = 20
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(173, 20)
        Me.txtTelefono.TabIndex = 7
        '
        'txtCiudad
        '
        Me.txtCiudad.Location = New System.Drawing.Point(516, 148)
        Me.txtCiudad.MaxLength = 20
        Me.txtCiudad.Name = "txtCiudad"
        Me.txtCiudad.Size = New System.Drawing.Size(173, 20)
        Me.txtCiudad.TabIndex = 6
        Me.txtCiudad.Visible = False
        '
        'txtPais
        '
        Me.txtPais.Location = New System.Drawing.Point(516, 122)
        Me.txtPais.MaxLength = 20
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Size = New System.Drawing.Size(173, 20)
        Me.txtPais.TabIndex = 5
        Me.txtPais.Visible = False
        '
        'txtDireccion
        '
        Me.txtDireccion.Location = New System.Drawing.Point(169, 97)
        Me.txtDireccion.MaxLength = 60
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(485, 20)
        Me.txtDireccion.TabIndex = 4
        '
        'txtRazonSocial
        '
        Me.txtRazonSocial.Location = New System.Drawing.Point(169, 45)
        Me.txtRazonSocial.MaxLength = 60
        Me.txtRazonSocial.Name = "txtRazonSocial"
        Me.txtRazonSocial.Size = New System.Drawing.Size(485, 20)
        Me.txtRazonSocial.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(89, 230)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Mail Contacto"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(70, 204)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Persona Contacto"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(112, 178)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Teléfono"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(122, 152)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Ciudad"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(132, 126)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "País"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(109, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Dirección"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(91, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Razón Social"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(122, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "R.U.T."
        '
        'cmdAnterior2
        '
        Me.cmdAnterior2.Location = New System.Drawing.Point(326, 298)
        Me.cmdAnterior2.Name = "cmdAnterior2"
        Me.cmdAnterior2.Size = New System.Drawing.Size(109, 22)
        Me.cmdAnterior2.TabIndex = 11
        Me.cmdAnterior2.Text = "Anterior"
        Me.cmdAnterior2.UseVisualStyleBackColor = True
        '
        'cmdCancelar2
        '
        Me.cmdCancelar2.Location = New System.Drawing.Point(580, 298)
        Me.cmdCancelar2.Name = "cmdCancelar2"
        Me.cmdCancelar2.Size = New System.Drawing.Size(109, 22)
        Me.cmdCancelar2.TabIndex = 13
        Me.cmdCancelar2.Text = "Cancelar"
        Me.cmdCancelar2.UseVisualStyleBackColor = True
        '
        'cmdSiguiente2
        '
        Me.cmdSiguiente2.Location = New System.Drawing.Point(454, 298)
        Me.cmdSiguiente2.Name = "cmdSiguiente2"
        Me.cmdSiguiente2.Size = New System.Drawing.Size(109, 22)
        Me.cmdSiguiente2.TabIndex = 12
        Me.cmdSiguiente2.Text = "Continuar"
        Me.cmdSiguiente2.UseVisualStyleBackColor = True
        '
        'PanelConexion
        '
        Me.PanelConexion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelConexion.Controls.Add(Me.grpUbicacion)
        Me.PanelConexion.Controls.Add(Me.txtSvr)
        Me.PanelConexion.Controls.Add(Me.txtPWD)
        Me.PanelConexion.Controls.Add(Me.txtUser)
        Me.PanelConexion.Controls.Add(Me.txtBD)
        Me.PanelConexion.Controls.Add(Me.Label19)
        Me.PanelConexion.Controls.Add(Me.Label20)
        Me.PanelConexion.Controls.Add(Me.Label21)
        Me.PanelConexion.Controls.Add(Me.Label22)
        Me.PanelConexion.Controls.Add(Me.cmdAnterio3)
        Me.PanelConexion.Controls.Add(Me.cmdCancelar3)
        Me.PanelConexion.Controls.Add(Me.cmdContinuar3)
        Me.PanelConexion.Location = New System.Drawing.Point(7, 122)
        Me.PanelConexion.Name = "PanelConexion"
        Me.PanelConexion.Size = New System.Drawing.Size(709, 331)
        Me.PanelConexion.TabIndex = 12
        Me.PanelConexion.Visible = False
        '
        'grpUbicacion
        '
        Me.grpUbicacion.Controls.Add(Me.Label15)
        Me.grpUbicacion.Controls.Add(Me.Label14)
        Me.grpUbicacion.Controls.Add(Me.Label13)
        Me.grpUbicacion.Controls.Add(Me.txtUbicacion)
        Me.grpUbicacion.Location = New System.Drawing.Point(54, 114)
        Me.grpUbicacion.Name = "grpUbicacion"
        Me.grpUbicacion.Size = New System.Drawing.Size(608, 162)
        Me.grpUbicacion.TabIndex = 23
        Me.grpUbicacion.TabStop = False
        Me.grpUbicacion.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(66, 62)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 13)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Ej: C:\Data"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(43, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(516, 13)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Ubicacion Fisica de la Base de Datos dentro del Servidor (Los Directorios deben e" & _
            "star prebiamente creados)"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(24, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(549, 47)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'txtUbicacion
        '
        Me.txtUbicacion.Location = New System.Drawing.Point(68, 39)
        Me.txtUbicacion.MaxLength = 100
        Me.txtUbicacion.Name = "txtUbicacion"
        Me.txtUbicacion.Size = New System.Drawing.Size(474, 20)
        Me.txtUbicacion.TabIndex = 21
        '
        'txtSvr
        '
        Me.txtSvr.Location = New System.Drawing.Point(315, 11)
        Me.txtSvr.MaxLength = 30
        Me.txtSvr.Name = "txtSvr"
        Me.txtSvr.Size = New System.Drawing.Size(173, 20)
        Me.txtSvr.TabIndex = 0
        '
        'txtPWD
        '
        Me.txtPWD.Location = New System.Drawing.Point(315, 88)
        Me.txtPWD.MaxLength = 20
        Me.txtPWD.Name = "txtPWD"
        Me.txtPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPWD.Size = New System.Drawing.Size(173, 20)
        Me.txtPWD.TabIndex = 3
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(315, 62)
        Me.txtUser.MaxLength = 60
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(173, 20)
        Me.txtUser.TabIndex = 2
        '
        'txtBD
        '
        Me.txtBD.Enabled = False
        Me.txtBD.Location = New System.Drawing.Point(315, 36)
        Me.txtBD.MaxLength = 60
        Me.txtBD.Name = "txtBD"
        Me.txtBD.Size = New System.Drawing.Size(173, 20)
        Me.txtBD.TabIndex = 1
        Me.txtBD.Text = "GDMaster"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(253, 91)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 13)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "Password"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(263, 65)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 13)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Usuario"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(190, 39)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(117, 13)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Nombre Base de Datos"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(221, 14)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(86, 13)
        Me.Label22.TabIndex = 16
        Me.Label22.Text = "Nombre Servidor"
        '
        'cmdAnterio3
        '
        Me.cmdAnterio3.Location = New System.Drawing.Point(326, 298)
        Me.cmdAnterio3.Name = "cmdAnterio3"
        Me.cmdAnterio3.Size = New System.Drawing.Size(109, 22)
        Me.cmdAnterio3.TabIndex = 4
        Me.cmdAnterio3.Text = "Anterior"
        Me.cmdAnterio3.UseVisualStyleBackColor = True
        '
        'cmdCancelar3
        '
        Me.cmdCancelar3.Location = New System.Drawing.Point(580, 298)
        Me.cmdCancelar3.Name = "cmdCancelar3"
        Me.cmdCancelar3.Size = New System.Drawing.Size(109, 22)
        Me.cmdCancelar3.TabIndex = 6
        Me.cmdCancelar3.Text = "Cancelar"
        Me.cmdCancelar3.UseVisualStyleBackColor = True
        '
        'cmdContinuar3
        '
        Me.cmdContinuar3.Location = New System.Drawing.Point(454, 298)
        Me.cmdContinuar3.Name = "cmdContinuar3"
        Me.cmdContinuar3.Size = New System.Drawing.Size(109, 22)
        Me.cmdContinuar3.TabIndex = 5
        Me.cmdContinuar3.Text = "Continuar"
        Me.cmdContinuar3.UseVisualStyleBackColor = True
        '
        'cmdFinalizar
        '
        Me.cmdFinalizar.Location = New System.Drawing.Point(580, 298)
        Me.cmdFinalizar.Name = "cmdFinalizar"
        Me.cmdFinalizar.Size = New System.Drawing.Size(109, 22)
        Me.cmdFinalizar.TabIndex = 12
        Me.cmdFinalizar.Text = "Finalizar"
        Me.cmdFinalizar.UseVisualStyleBackColor = True
        '
        'PanelFinalizar
        '
        Me.PanelFinalizar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelFinalizar.Controls.Add(Me.lblProceso)
        Me.PanelFinalizar.Controls.Add(Me.BarraP)
        Me.PanelFinalizar.Controls.Add(Me.chktblGral)
        Me.PanelFinalizar.Controls.Add(Me.chkConf)
        Me.PanelFinalizar.Controls.Add(Me.chkFun)
        Me.PanelFinalizar.Controls.Add(Me.chkSP)
        Me.PanelFinalizar.Controls.Add(Me.chkTablas)
        Me.PanelFinalizar.Controls.Add(Me.chkBD)
        Me.PanelFinalizar.Controls.Add(Me.cmdFinalizar)
        Me.PanelFinalizar.Location = New System.Drawing.Point(15, 121)
        Me.PanelFinalizar.Name = "PanelFinalizar"
        Me.PanelFinalizar.Size = New System.Drawing.Size(709, 331)
        Me.PanelFinalizar.TabIndex = 13
        Me.PanelFinalizar.Visible = False
        '
        'lblProceso
        '
        Me.lblProceso.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblProceso.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProceso.Location = New System.Drawing.Point(85, 258)
        Me.lblProceso.Name = "lblProceso"
        Me.lblProceso.Size = New System.Drawing.Size(491, 37)
        Me.lblProceso.TabIndex = 20
        Me.lblProceso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProceso.Visible = False
        '
        'BarraP
        '
        Me.BarraP.Cursor = System.Windows.Forms.Cursors.Default
        Me.BarraP.Image = CType(resources.GetObject("BarraP.Image"), System.Drawing.Image)
        Me.BarraP.InitialImage = Nothing
        Me.BarraP.Location = New System.Drawing.Point(188, 239)
        Me.BarraP.Name = "BarraP"
        Me.BarraP.Size = New System.Drawing.Size(297, 16)
        Me.BarraP.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.BarraP.TabIndex = 19
        Me.BarraP.TabStop = False
        Me.BarraP.Visible = False
        '
        'chktblGral
        '
        Me.chktblGral.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chktblGral.Location = New System.Drawing.Point(221, 166)
        Me.chktblGral.Name = "chktblGral"
        Me.chktblGral.Size = New System.Drawing.Size(240, 16)
        Me.chktblGral.TabIndex = 18
        Me.chktblGral.Text = "Tablas Generales"
        Me.chktblGral.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chktblGral.UseVisualStyleBackColor = True
        '
        'chkConf
        '
        Me.chkConf.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkConf.Location = New System.Drawing.Point(221, 192)
        Me.chkConf.Name = "chkConf"
        Me.chkConf.Size = New System.Drawing.Size(240, 17)
        Me.chkConf.TabIndex = 17
        Me.chkConf.Text = "Configurar Sistema"
        Me.chkConf.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkConf.UseVisualStyleBackColor = True
        '
        'chkFun
        '
        Me.chkFun.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFun.Location = New System.Drawing.Point(221, 143)
        Me.chkFun.Name = "chkFun"
        Me.chkFun.Size = New System.Drawing.Size(240, 17)
        Me.chkFun.TabIndex = 16
        Me.chkFun.Text = "Crear Funciones"
        Me.chkFun.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkFun.UseVisualStyleBackColor = True
        '
        'chkSP
        '
        Me.chkSP.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSP.Location = New System.Drawing.Point(221, 117)
        Me.chkSP.Name = "chkSP"
        Me.chkSP.Size = New System.Drawing.Size(240, 17)
        Me.chkSP.TabIndex = 15
        Me.chkSP.Text = "Crear Procedimientos Almacenados"
        Me.chkSP.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkSP.UseVisualStyleBackColor = True
        '
        'chkTablas
        '
        Me.chkTablas.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTablas.Location = New System.Drawing.Point(221, 90)
        Me.chkTablas.Name = "chkTablas"
        Me.chkTablas.Size = New System.Drawing.Size(240, 17)
        Me.chkTablas.TabIndex = 14
        Me.chkTablas.Text = "Crear Tablas en la Base de Datos"
        Me.chkTablas.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkTablas.UseVisualStyleBackColor = True
        '
        'chkBD
        '
        Me.chkBD.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBD.Location = New System.Drawing.Point(221, 63)
        Me.chkBD.Name = "chkBD"
        Me.chkBD.Size = New System.Drawing.Size(240, 18)
        Me.chkBD.TabIndex = 13
        Me.chkBD.Text = "Crear Base de Datos"
        Me.chkBD.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBD.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'InicializacionSistema
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(729, 475)
        Me.Controls.Add(Me.PanelKey)
        Me.Controls.Add(Me.PanelFinalizar)
        Me.Controls.Add(Me.PanelConexion)
        Me.Controls.Add(Me.PanelInicial)
        Me.Controls.Add(Me.lblTexto)
        Me.Controls.Add(Me.Image1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InicializacionSistema"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración Inicial"
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInicial.ResumeLayout(False)
        Me.PanelInicial.PerformLayout()
        Me.PanelKey.ResumeLayout(False)
        Me.PanelKey.PerformLayout()
        Me.PanelConexion.ResumeLayout(False)
        Me.PanelConexion.PerformLayout()
        Me.grpUbicacion.ResumeLayout(False)
        Me.grpUbicacion.PerformLayout()
        Me.PanelFinalizar.ResumeLayout(False)
        Me.PanelFinalizar.PerformLayout()
        CType(Me.BarraP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Private WithEvents lblTexto As System.Windows.Forms.Label
    Friend WithEvents PanelInicial As System.Windows.Forms.Panel
    Private WithEvents lblInicial As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdSiguiente1 As System.Windows.Forms.Button
    Friend WithEvents PanelKey As System.Windows.Forms.Panel
    Friend WithEvents cmdSiguiente2 As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior2 As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar2 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRut As System.Windows.Forms.TextBox
    Friend WithEvents txtDireccion As System.Windows.Forms.TextBox
    Friend WithEvents txtRazonSocial As System.Windows.Forms.TextBox
    Friend WithEvents txtMailContacto As System.Windows.Forms.TextBox
    Friend WithEvents txtContacto As System.Windows.Forms.TextBox
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents txtCiudad As System.Windows.Forms.TextBox
    Friend WithEvents txtPais As System.Windows.Forms.TextBox
    Friend WithEvents txtDV As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PanelConexion As System.Windows.Forms.Panel
    Friend WithEvents txtSvr As System.Windows.Forms.TextBox
    Friend WithEvents txtPWD As System.Windows.Forms.TextBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents txtBD As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmdAnterio3 As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar3 As System.Windows.Forms.Button
    Friend WithEvents cmdContinuar3 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtUbicacion As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents grpUbicacion As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtKey As System.Windows.Forms.MaskedTextBox
    Friend WithEvents cmdFinalizar As System.Windows.Forms.Button
    Friend WithEvents PanelFinalizar As System.Windows.Forms.Panel
    Friend WithEvents chkBD As System.Windows.Forms.CheckBox
    Friend WithEvents chkConf As System.Windows.Forms.CheckBox
    Friend WithEvents chkFun As System.Windows.Forms.CheckBox
    Friend WithEvents chkSP As System.Windows.Forms.CheckBox
    Friend WithEvents chkTablas As System.Windows.Forms.CheckBox
    Friend WithEvents txtGiro As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chktblGral As System.Windows.Forms.CheckBox
    Friend WithEvents cboCiudad As System.Windows.Forms.ComboBox
    Friend WithEvents cboPais As System.Windows.Forms.ComboBox
    Public WithEvents BarraP As System.Windows.Forms.PictureBox
    Private WithEvents lblProceso As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
