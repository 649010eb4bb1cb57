Imports System.Configuration
Imports System.IO
Public Class InicializacionSistema
    ''' <summary>
    ''' Shared by every database step in the form. Each call passes a full connection string and is
    ''' judged by whether getError is empty afterwards; a non-empty getError is always treated as
    ''' failure.
    ''' </summary>
    Public clsConexion As New Conection.Conexion
    ''' <summary>
    ''' One instance is reused for decrypting and encrypting. A value goes in through
    ''' Dato_Encriptado or Dato_DesEncriptado, and the result is read from the other property once
    ''' DesEncripta or Encripta has run.
    ''' </summary>
    Public clsCripto As New Conection.Criptografia
    ''' <summary>
    ''' Decrypted "DM" setting, filled by Validar_Key. Only "DEMO" and "NODM" let installation
    ''' continue.
    ''' </summary>
    Public prod_DM As String = ""
    ''' <summary>
    ''' Result of Validar_BD: "C" when the database must be created, "S" when it already exists, and
    ''' "" when the check failed.
    ''' </summary>
    Public BD As String = ""
    ''' <summary>
    ''' Set to Now by Validar_Key. ConfigurarSistema and Reemplazar_Datos read it, so Validar_Key
    ''' must run before either of them.
    ''' </summary>
    Public FInstall As Date
    ''' <summary>
    ''' Expiry date derived from FInstall in Validar_Key, according to prod_DM.
    ''' </summary>
    Public FVcto As Date
    ''' <summary>
    ''' Loaded from XMLDTA.xml in Load. Table 0 drives the country combo and table 1 the city combo,
    ''' joined on PAIS_ID_PAIS.
    ''' </summary>
    Public dsPais As New DataSet
    ''' <summary>
    ''' Points at dsPais.Tables(1), whose DefaultView filter is changed each time a country is
    ''' picked.
    ''' </summary>
    Public dsCiudad As DataTable
#Region "Eventos del Menu Principal"
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar_Configuracion()
    End Sub
    ''' <summary>
    ''' Shared by all cancel buttons. The form closes only when the user answers Yes; any other
    ''' answer leaves the wizard where it was.
    ''' </summary>
    Public Sub Cancelar_Configuracion()
        If MsgBox("Usted esta abandonando sin inicializar la aplicacion. Esta Seguro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, "Advertencia") = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Moves the wizard from the welcome panel to the connection panel, placing it at the same
    ''' 130/15 position every panel uses.
    ''' </summary>
    Private Sub cmdSiguiente1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente1.Click
        PanelConexion.Visible = True
        PanelConexion.Top = 130
        PanelConexion.Left = 15
        Me.PanelInicial.Visible = False
        txtSvr.Focus()
        lblTexto.Text = "Conexion" & vbCrLf & vbCrLf & " Se debe identificar la base de datos donde recidira la informacion."
    End Sub
#End Region

    Private Sub InicializacionSistema_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        AVANZAR_CAMPO(e)
    End Sub

    ''' <summary>
    ''' Fixing MinimumSize and MaximumSize to the same value stops the user from resizing the form.
    ''' </summary>
    Private Sub InicializacionSistema_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PanelInicial.Visible = True
        lblTexto.Text = "IXTADOR Solutions Ltda. le da las gracias por confiar en nuestros productos, en donde estamos seguros le dará solución a todos sus requerimientos."
        Me.Width = 737
        Me.Height = 502
        Me.MaximumSize = Me.Size
        Me.MinimumSize = Me.Size

        ' The XML is read from the process's current directory, not the executable's folder, so
        ' the working directory must contain XMLDTA.xml.
        dsPais.ReadXml(CurDir() & "\XMLDTA.xml")
        ' The last argument False adds the relation without creating constraints, so cities whose
        ' country id has no matching country row do not make loading fail.
        dsPais.Relations.Add("IDPAIS", dsPais.Tables(0).Columns("PAIS_ID_PAIS"), dsPais.Tables(1).Columns("PAIS_ID_PAIS"), False)
        Me.cboPais.SelectedIndex = -1
        cboPais.ValueMember = "PAIS_ID_PAIS"
        cboPais.DisplayMember = "PAIS_DESCRIPCION"
        cboPais.DataSource = dsPais.Tables(0)
        ' Binding a DataSource normally selects the first row, so the index is cleared again
        ' afterwards; no country is preselected and Validar_Datos2 forces an explicit choice.
        cboPais.SelectedIndex = -1
    End Sub
#Region "Segundo Panel - Unica Version"
    ''' <summary>
    ''' Runs the whole installation after both panels are filled. Validation and the key check come
    ''' first, because Validar_Key sets FInstall and FVcto, which the later steps write out. Each
    ''' step runs only if the one before it succeeded, and each success ticks its check box. The
    ''' final message is decided purely from those six boxes.
    ''' </summary>
    Private Sub cmdSiguiente2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente2.Click
        Me.Cursor = Cursors.WaitCursor
        BarraP.Visible = True
        Timer1.Enabled = True
        lblProceso.Visible = True
        Try
            If Validar_Datos2() Then
                If Validar_Key() Then
                    PanelFinalizar.Visible = True
                    lblTexto.Text = "Configuracion" & vbCrLf & vbCrLf & "Se esta creando el ambiente para el funcionamiento de la Aplicación."
                    PanelKey.Visible = False
                    PanelFinalizar.Top = 130
                    PanelFinalizar.Left = 15
                    Me.Refresh()
                    ' "C" comes from Validar_BD when the database was not found on the server; any
                    ' other value here is treated as an existing database, and only the
                    ' configuration is written.
                    If BD = "C" Then
                        'Pocedimiento para la creación de la base de datos en el servidor SQL
                        lblProceso.Text = "Creando Base de Datos"
                        lblProceso.Refresh()
                        ' The scripts below connect to txtBD.Text, so the database must exist
                        ' before any of them runs.
                        If CrearBasedeDatos() Then
                            Me.chkBD.Checked = True
                            Me.Refresh()

                            'Creación de las tablas en la base de datos SQL
                            lblProceso.Text = "Creando Tablas"
                            lblProceso.Refresh()
                            ' Scripts are read by relative name from the current directory and run
                            ' in a fixed order: tables, then procedures, then functions.
                            If CrearScript("CteTB.sql") Then
                                Me.chkTablas.Checked = True
                                Me.Refresh()

                                'Creación de los SP en la base de datos SQL
                                lblProceso.Text = "Creando Procedimientos"
                                lblProceso.Refresh()
                                If CrearScript("CteSp.sql") Then
                                    Me.chkSP.Checked = True
                                    Me.Refresh()

                                    lblProceso.Text = "Creando Funciones"
                                    lblProceso.Refresh()
                                    If CrearScript("CteFn.sql") Then
                                        Me.chkFun.Checked = True
                                        Me.Refresh()
                                        Dim bln As Boolean = True
                                        ' Every .csv under the current directory, including
                                        ' subfolders, is imported in the order GetFiles returns
                                        ' them. The first file that fails stops the loop, and bln
                                        ' stays False.
                                        For Each File As String In Directory.GetFiles(CurDir, "*.csv", SearchOption.AllDirectories)
                                            ' Shows only the name after the last backslash; for
                                            ' example, "C:\app\datos\pais.csv" is shown as
                                            ' "pais.csv".
                                            lblProceso.Text = "Actualizando Datos (" & File.Substring(File.LastIndexOf("\") + 1).ToString & ")"
                                            lblProceso.Refresh()
                                            If Not ImportarDatos(File) Then
                                                bln = False
                                                Exit For
                                            End If
                                        Next
                                        If bln Then
                                            lblProceso.Text = "Configurando el Sistema"
                                            lblProceso.Refresh()
                                            ' chktblGral is ticked once all CSV files load, before
                                            ' CrearDatosBasicos runs. A failure in
                                            ' CrearDatosBasicos or ConfigurarSistema therefore
                                            ' shows up only as chkConf staying unticked.
                                            Me.chktblGral.Checked = True
                                            If CrearDatosBasicos() Then
                                                If ConfigurarSistema() Then
                                                    Me.chkConf.Checked = True
                                                    Me.Refresh()

                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        'Cuando solo se trabaja en la actualizacion de la tabla, creando la tabla Configuracion
                        lblProceso.Text = "Configurando el Sistema"
                        lblProceso.Refresh()
                        ' The database already exists, so the creation steps are marked done
                        ' without running them, and only the configuration file is written.
                        Me.chkBD.Checked = True
                        Me.chkTablas.Checked = True
                        Me.chkSP.Checked = True
                        Me.chkFun.Checked = True
                        Me.chktblGral.Checked = True
                        Me.Refresh()
                        If ConfigurarSistema() Then
                            Me.chkConf.Checked = True
                        End If
                    End If
                    BarraP.Visible = False
                    lblProceso.Visible = False
                    Timer1.Enabled = False
                    ' Every step that did not run or did not succeed leaves its box unticked,
                    ' which sends the user to the error message instead of the success message.
                    If Me.chkBD.Checked And chkTablas.Checked And chkSP.Checked And chkFun.Checked And chkConf.Checked And chktblGral.Checked Then
                        MsgBox("Su sistema ha sido inicializado exitosamente. Para comenzar a utilizarlo, vuelva a cargarlo y opere normalmente. Gracias. ", MsgBoxStyle.Information, "Proceso Finalizado")
                    Else
                        MsgBox("Existen problemas para poder inicializar su sistema, contactese con su proveedor. ", MsgBoxStyle.Critical, "ERROR")
                    End If
                End If
            End If
        Catch ex As Exception
            BarraP.Visible = False
            lblProceso.Visible = False
            Timer1.Enabled = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "ERROR")
        Finally
            ' Runs on every path, so the wait cursor never outlives the handler.
            Me.Cursor = Cursors.Arrow
        End Try

    End Sub
    Private Sub cmdCancelar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar2.Click
        Cancelar_Configuracion()
    End Sub
    ''' <summary>
    ''' Returns from the company panel to the connection panel without clearing anything already
    ''' typed.
    ''' </summary>
    Private Sub cmdAnterior2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior2.Click
        PanelConexion.Visible = True
        PanelKey.Visible = False
        lblTexto.Text = "Conexion" & vbCrLf & vbCrLf & " Se debe identificar la base de datos donde recidira la informacion."
    End Sub

    ''' <summary>
    ''' Collects every missing or invalid field into one message instead of stopping at the first.
    ''' It returns True only when no message was gathered.
    ''' </summary>
    Function Validar_Datos2() As Boolean
        Dim str_Resp As String = ""
        ' The numeric test runs only when the RUT is not empty, so an empty RUT produces a single
        ' message rather than two.
        If txtRut.Text = "" Then str_Resp += vbTab & "- Debe ingresar el RUT de la empresa." & vbCrLf Else If Not IsNumeric(txtRut.Text) Then str_Resp += vbTab & "- RUT de la empresa debe ser un campo numerico." & vbCrLf
        If txtDV.Text = "" Then str_Resp += vbTab & "- Debe ingresar el Digito Verificador del RUT de la empresa." & vbCrLf
        If txtRazonSocial.Text = "" Then str_Resp += vbTab & "- Debe ingresar el Nombre o Razón Social de la Empresa." & vbCrLf
        If txtGiro.Text = "" Then str_Resp += vbTab & "- Debe ingresar el Giro de la Empresa." & vbCrLf
        ' Only the address is trimmed before the empty check; the other text fields are compared
        ' as typed.
        If Trim(txtDireccion.Text) = "" Then str_Resp += vbTab & "- Debe ingresar la Dirección de la Empresa." & vbCrLf
        If cboPais.SelectedIndex = -1 Then str_Resp += vbTab & "- Debe seleccionar un Pais." & vbCrLf
        If cboCiudad.SelectedIndex = -1 Then str_Resp += vbTab & "- Debe seleccionar una Ciudad." & vbCrLf
        If txtTelefono.Text = "" Then str_Resp += vbTab & "- Debe ingresar el Telefono." & vbCrLf
        If txtContacto.Text = "" Then str_Resp += vbTab & "- Debe ingresar el Nombre de la persona Contacto." & vbCrLf
        If txtMailContacto.Text = "" Then str_Resp += vbTab & "- Debe ingresar el mail de la Persona Contacto." & vbCrLf
        If txtKey.Text = "" Then str_Resp += vbTab & "- Debe ingresar la Clave del Producto." & vbCrLf
        If str_Resp <> "" Then
            Validar_Datos2 = False
            MsgBox("Se han detectado los siguientes errores" & vbCrLf & vbCrLf & str_Resp, MsgBoxStyle.Information + MsgBoxStyle.SystemModal, "Errores detectados")
        Else
            Validar_Datos2 = True
        End If
    End Function
#End Region
#Region "Tercer Panel - Configuracion BD"
    Private Sub cmdCancelar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar3.Click
        Call Cancelar_Configuracion()
    End Sub
    ''' <summary>
    ''' Goes back from the connection panel to the welcome panel and restores its text.
    ''' </summary>
    Private Sub cmdAnterio3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterio3.Click
        PanelInicial.Visible = True
        PanelConexion.Visible = False
        lblTexto.Text = "IXTADOR Solutions Ltda. le da las gracias por confiar en nuestros productos, en donde estamos seguros le dará solución a todos sus requerimientos."
    End Sub

    ''' <summary>
    ''' Strips "." and "," so the user edits bare digits; LostFocus puts the grouping back.
    ''' </summary>
    Private Sub txtRut_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRut.GotFocus
        txtRut.Text = Replace(Replace(txtRut.Text, ".", ""), ",", "")
    End Sub
    Private Sub txtRut_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRut.LostFocus
        ' Val reads the leading number and "#,###" adds group separators. For example, "12345678"
        ' becomes "12,345,678" under a comma separator. An empty box gives Val 0, which this
        ' format shows as an empty string.
        txtRut.Text = Format(Val(txtRut.Text), "#,###")
    End Sub
    ''' <summary>
    ''' Decides how the install will run, by validating the connection fields and asking the server
    ''' whether the database exists. When Validar_BD returns "", neither branch runs, and the user
    ''' stays on the connection panel.
    ''' </summary>
    Private Sub cmdContinuar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinuar3.Click
        If Validar_Datos3() Then
            BD = Validar_BD()
            If BD = "C" Then
                ' A new database needs a folder for its files. The first click only reveals
                ' grpUbicacion and returns; the user clicks again once the folder is filled in.
                If Me.txtUbicacion.Text = "" Then
                    grpUbicacion.Visible = True
                    Me.txtUbicacion.Focus()
                    Exit Sub
                Else
                    PanelKey.Visible = True
                    lblTexto.Text = "Identificacion de la Empresa" & vbCrLf & vbCrLf & "Usted debe ingresar los datos de la empresa, todos los campos son obligatorios."
                    PanelConexion.Visible = False
                    PanelKey.Top = 130
                    PanelKey.Left = 15
                    txtRut.Focus()
                End If
            ElseIf BD = "S" Then
                PanelKey.Visible = True
                lblTexto.Text = "Identificacion de la Empresa" & vbCrLf & vbCrLf & "Usted debe ingresar los datos de la empresa, todos los campos son obligatorios."
                PanelConexion.Visible = False
                PanelKey.Top = 130
                PanelKey.Left = 15

                txtRut.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Declared without a return type, so it returns Object holding a Boolean; cmdContinuar3 uses
    ''' it directly as a condition.
    ''' </summary>
    Function Validar_Datos3()
        Dim str_Resp As String = ""
        If txtSvr.Text = "" Then str_Resp += vbTab & "- Debe ingresar el nombre del servidor de Base de Dato." & vbCrLf
        If txtUser.Text = "" Then str_Resp += vbTab & "- Debe ingresar el nombre de Usuario." & vbCrLf
        If txtPWD.Text = "" Then str_Resp += vbTab & "- Debe ingresar la password del usuario." & vbCrLf
        If str_Resp <> "" Then
            Validar_Datos3 = False
            MsgBox("Se han detectado los siguientes errores" & vbCrLf & vbCrLf & str_Resp, MsgBoxStyle.Information + MsgBoxStyle.SystemModal, "Errores detectados")
        Else
            Validar_Datos3 = True
        End If
    End Function
#End Region


    Public Function Validar_BD() As String
        Dim str_Resp As String = ""
        Dim dsTmp As New DataSet
        Dim str_Cnn As String = str_Conexion
        Try
            str_Cnn = Replace(str_Cnn, "@USR", txtUser.Text)
            str_Cnn = Replace(str_Cnn, "@PWD", txtPWD.Text)
            str_Cnn = Replace(str_Cnn, "@SVR", txtSvr.Text)
            str_Cnn = Replace(str_Cnn, "@DATA", "Master")

            clsConexion.Execute("select ISNULL(db_id('" & txtBD.Text & "'), 0)", , str_Cnn, dsTmp)
            If clsConexion.getError = "" Then
                If dsTmp.Tables(0).Rows(0).Item(0) > 0 Then
                    ' Called only for an existing database; its body is empty, so nothing is
                    ' loaded from it.
                    Rescatar_Datos_Empresa()
                    str_Resp = "S"
                Else
                    str_Resp = "C"
                End If
            Else
                MsgBox(clsConexion.getError, MsgBoxStyle.SystemModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ERROR BD")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ERROR BD")
        End Try
        Return str_Resp
    End Function
    Public Sub Rescatar_Datos_Empresa()

    End Sub
    ''' <summary>
    ''' Stores the path that ConfigurarSistema opens with OpenExeConfiguration. It must be called
    ''' before the install button is used.
    ''' </summary>
    Public Sub Toma_Valores(ByVal appconfig As String)
        str_AppConfig = appconfig
    End Sub
    ''' <summary>
    ''' Checks the product key typed by the user and sets the install and expiry dates. DM and PRD
    ''' are read through ConfigurationManager.AppSettings, the running process's own configuration,
    ''' not through xmlAppConfig.
    ''' </summary>
    Public Function Validar_Key() As Boolean
        Dim cs As String
        Dim str_Resp As String = ""
        Dim xmlAppConfig As System.Configuration.Configuration
        Dim str_KeyGenerado As String = ""
        xmlAppConfig = ConfigurationManager.OpenExeConfiguration(str_AppConfig)
        clsCripto.Dato_Encriptado = ConfigurationManager.AppSettings("DM")
        clsCripto.DesEncripta()
        prod_DM = clsCripto.Dato_DesEncriptado


        ' Any decrypted value other than these two closes the wizard. Returning False makes
        ' cmdSiguiente2 skip every later step.
        If prod_DM <> "DEMO" And prod_DM <> "NODM" Then
            MsgBox("Producto NO VALIDO, contactese con su proveedor.", MsgBoxStyle.Critical, "ERROR GRABE")
            Me.Close()
            Return False
        End If
        FInstall = Now
        If prod_DM = "DEMO" Then
            ' A DEMO product expires 45 days after installation; any other accepted product gets
            ' 45 years.
            FVcto = DateAdd(DateInterval.Day, 45, FInstall)
        Else
            FVcto = DateAdd(DateInterval.Year, 45, FInstall)
        End If

        ' Builds the key input as the RUT digits without separators, then the check digit, PRD and
        ' the decrypted DM. For example, RUT "12,345,678" with DV "5" and DM "DEMO" gives
        ' "123456785", then PRD, then "DEMO".
        str_KeyGenerado &= Replace(Replace(txtRut.Text, ",", ""), ".", "").Trim & txtDV.Text
        str_KeyGenerado &= ConfigurationManager.AppSettings("PRD")
        ' Still holds the value decrypted at the start, the same text as prod_DM.
        str_KeyGenerado &= clsCripto.Dato_DesEncriptado
        cs = GenerarClave(str_KeyGenerado)
        ' The comparison ignores case, so the key may be typed in upper or lower case.
        If UCase(cs) <> UCase(txtKey.Text) Then
            MsgBox("Clave del Producto No Corresponde", MsgBoxStyle.Information + MsgBoxStyle.SystemModal, "KEY")
            Return False
        Else
            Return True
        End If
    End Function
#Region "Creando las bases de Datos ******************"
    ''' <summary>
    ''' Creates the database from Master, placing both files in the chosen folder under the database
    ''' name. For example, folder "D:\Datos" and name "Conta" give "D:\Datos\Conta.mdf" and
    ''' "D:\Datos\Conta_log.ldf". Single quotes in the folder are doubled so the path stays inside
    ''' its T-SQL string literal.
    ''' </summary>
    Public Function CrearBasedeDatos() As Boolean
        Dim str_Resp As String = ""
        Dim dsTmp As New DataSet
        Dim str_Cnn As String = str_Conexion
        Dim bnln As Boolean = True
        Try
            str_Cnn = Replace(str_Cnn, "@USR", txtUser.Text)
            str_Cnn = Replace(str_Cnn, "@PWD", txtPWD.Text)
            str_Cnn = Replace(str_Cnn, "@SVR", txtSvr.Text)
            str_Cnn = Replace(str_Cnn, "@DATA", "Master")

            clsConexion.Execute("CREATE DATABASE " & txtBD.Text & " ON ( NAME = Alondra_dat, FILENAME = '" & Replace(txtUbicacion.Text, "'", "''") & "\" & txtBD.Text & ".mdf') LOG ON ( NAME = Alondra_log, FILENAME = '" & Replace(txtUbicacion.Text, "'", "''") & "\" & txtBD.Text & "_log.ldf')", , str_Cnn, dsTmp)
            If clsConexion.getError <> "" Then
                MsgBox(clsConexion.getError, MsgBoxStyle.SystemModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ERROR BD")
                bnln = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.SystemModal + MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ERROR BD")
            bnln = False
        End Try
        Return bnln
    End Function
    ''' <summary>
    ''' Writes the connection and company data into the configuration file at str_AppConfig, in
    ''' plain text and also encrypted. Any exception only makes it return False, with no message,
    ''' which leaves chkConf unticked.
    ''' </summary>
    Public Function ConfigurarSistema() As Boolean
        Dim xmlAppConfig As System.Configuration.Configuration
        Dim bln As Boolean = True
        xmlAppConfig = ConfigurationManager.OpenExeConfiguration(str_AppConfig)

        Try
            xmlAppConfig.AppSettings.Settings.Add("Server", txtSvr.Text)
            xmlAppConfig.AppSettings.Settings.Add("User", txtUser.Text)
            xmlAppConfig.AppSettings.Settings.Add("Password", txtPWD.Text)
            xmlAppConfig.AppSettings.Settings.Add("DataBase", txtBD.Text)
            xmlAppConfig.AppSettings.Settings.Add("RUTEmpresa", Replace(Replace(txtRut.Text, ",", ""), ".", "") & "-" & txtDV.Text)
            xmlAppConfig.AppSettings.Settings.Add("RazonSocial", txtRazonSocial.Text)
            xmlAppConfig.AppSettings.Settings.Add("Direccion", txtDireccion.Text)
            ' SelectedItem is the bound DataRowView, so (1) is the second column of the chosen
            ' row, not SelectedValue.
            xmlAppConfig.AppSettings.Settings.Add("Pais", cboPais.SelectedItem(1))
            xmlAppConfig.AppSettings.Settings.Add("Ciudad", cboCiudad.SelectedItem(1))
            xmlAppConfig.AppSettings.Settings.Add("Telefono", txtTelefono.Text)
            xmlAppConfig.AppSettings.Settings.Add("PContacto", txtContacto.Text)
            xmlAppConfig.AppSettings.Settings.Add("EmailContacto", txtMailContacto.Text)
            xmlAppConfig.AppSettings.Settings.Add("KeyProducto", txtKey.Text)

            'Se agrego campo cambios 02.02.2010
            clsCripto.Dato_DesEncriptado = Replace(Replace(txtRut.Text, ",", ""), ".", "") & "-" & txtDV.Text
            clsCripto.Encripta()
            xmlAppConfig.AppSettings.Settings.Add("DRE", clsCripto.Dato_Encriptado)
            clsCripto.Dato_DesEncriptado = txtRazonSocial.Text
            clsCripto.Encripta()
            xmlAppConfig.AppSettings.Settings.Add("DNEE", clsCripto.Dato_Encriptado)
            clsCripto.Dato_DesEncriptado = txtKey.Text
            clsCripto.Encripta()
            xmlAppConfig.AppSettings.Settings.Add("SNPE", clsCripto.Dato_Encriptado)
            ' FIDP and FUAC both start as the install date, in yyyyMMdd form.
            clsCripto.Dato_DesEncriptado = Format(FInstall, "yyyyMMdd")
            clsCripto.Encripta()
            xmlAppConfig.AppSettings.Settings.Add("FIDP", clsCripto.Dato_Encriptado)
            clsCripto.Dato_DesEncriptado = Format(FInstall, "yyyyMMdd")
            clsCripto.Encripta()
            xmlAppConfig.AppSettings.Settings.Add("FUAC", clsCripto.Dato_Encriptado)
            clsCripto.Dato_DesEncriptado = Format(FVcto, "yyyyMMdd")
            clsCripto.Encripta()
            xmlAppConfig.AppSettings.Settings.Add("FVDP", clsCripto.Dato_Encriptado)

            ' ForceSave makes Save write the appSettings section even when the configuration
            ' system does not consider it modified.
            xmlAppConfig.AppSettings.SectionInformation.ForceSave = True
            xmlAppConfig.Save()
        Catch ex As Exception
            bln = False
        End Try

        Return bln
    End Function
    ''' <summary>
    ''' Runs a SQL script file against the target database in batches. Lines accumulate until a line
    ''' that reads exactly "GO" in any case, and then that batch is executed. A line with extra
    ''' spaces around GO is not treated as a separator. Text after the last GO is never executed,
    ''' because the loop ends at end of file.
    ''' </summary>
    Public Function CrearScript(ByVal Archivo As String) As Boolean
        Dim bnln As Boolean = True
        Try
            Using readerCStructure As New System.IO.StreamReader(Archivo)
                Dim Line As String = ""
                Dim str_Script As String = ""
                Dim str_Cnn As String = str_Conexion
                str_Cnn = Replace(str_Cnn, "@USR", txtUser.Text)
                str_Cnn = Replace(str_Cnn, "@PWD", txtPWD.Text)
                str_Cnn = Replace(str_Cnn, "@SVR", txtSvr.Text)
                str_Cnn = Replace(str_Cnn, "@DATA", txtBD.Text)
                Do
                    Line = readerCStructure.ReadLine

                    If UCase(Line) = "GO" Then
                        clsConexion.Execute(str_Script, , str_Cnn)

                        If clsConexion.getError <> "" Then
                            ' Raised so that the Catch below shows the message and returns False;
                            ' batches already executed stay applied.
                            Throw New Exception("Error (C201) al inicializar Sistema - " & Archivo & "." & vbCrLf & "Contactese con personal de IXTADOR Solutions Ltda." & vbCrLf & vbCrLf & "www.alvilia.cl " & vbCrLf & "info@alvilia.cl - contacto@alvilia.cl")
                        End If
                        str_Script = ""
                    Else
                        ' ReadLine already drops the line ending; any CR or LF left inside the
                        ' line is removed and a single CRLF is appended.
                        str_Script &= Replace(Replace(Replace(Line, Chr(13), ""), Chr(13) & Chr(10), ""), Chr(10), "") & vbCrLf
                    End If
                Loop Until Line Is Nothing
                readerCStructure.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "error")
            bnln = False
        End Try
        Return bnln
    End Function
    ''' <summary>
    ''' Inserts the one PROPIETARIO row by position, so the value order must match that table's
    ''' column order. Text fields have their single quotes doubled; country and city are taken from
    ''' the second column of each selected row.
    ''' </summary>
    Public Function CrearDatosBasicos() As Boolean
        Dim bnln As Boolean = True
        Try
            Dim strC1 As String = ""
            Dim str_Cnn As String = str_Conexion
            str_Cnn = Replace(str_Cnn, "@USR", txtUser.Text)
            str_Cnn = Replace(str_Cnn, "@PWD", txtPWD.Text)
            str_Cnn = Replace(str_Cnn, "@SVR", txtSvr.Text)
            str_Cnn = Replace(str_Cnn, "@DATA", txtBD.Text)

            strC1 = "INSERT PROPIETARIO VALUES("
            strC1 &= "'" & Replace(Replace(txtRut.Text, ",", ""), ".", "") & "-" & Replace(txtDV.Text, "'", "''") & "'"
            strC1 &= ",'" & Replace(txtRazonSocial.Text, "'", "''") & "'"
            strC1 &= ",'" & Replace(txtDireccion.Text, "'", "''") & "'"
            strC1 &= ",'" & (cboPais.SelectedItem(1)) & "'"
            strC1 &= ",'" & (cboCiudad.SelectedItem(1)) & "'"
            strC1 &= ",'" & Replace(txtTelefono.Text, "'", "''") & "'"
            strC1 &= ",'" & Replace(txtContacto.Text, "'", "''") & "'"
            strC1 &= ",'" & Replace(txtMailContacto.Text, "'", "''") & "'"
            strC1 &= ",'" & (txtKey.Text) & "')"
            clsConexion.Execute(strC1, , str_Cnn)
            If clsConexion.getError <> "" Then
                Throw New Exception("Error (I301) al inicializar Sistema." & vbCrLf & "Contactese con personal de IXTADOR Solutions Ltda." & vbCrLf & vbCrLf & "www.alvilia.cl " & vbCrLf & "info@alvilia.cl - contacto@alvilia.cl")
            End If

            lblProceso.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "error")
            bnln = False
        End Try
        Return bnln
    End Function

    Public Sub Reemplazar_Datos(ByRef str_Line As String)
        '    @IDEM - > Identificador de la empresa
        '    @RSOC - > Mombre de la empresa
        '    @GIRO - > Giro de la empresa
        '    @DIRE - > Direccion de la empresa
        '    @FONO - > Telefono de la empresa (principal)
        '    @MAIL - > Mail Retnato de la personna asignada en el contrato
        '    @DATE - > FEcha de activacion, es la fecha en que se instala el software
        '    @SERV - > Servidor de Base de Datos
        '    @USER - > Usuario de la Base de Datos
        '    @PASS - > Password utilizado en el sistema.
        str_Line = Replace(str_Line, "@IDEM", txtRut.Text & "-" & txtDV.Text)
        str_Line = Replace(str_Line, "@RSOC", txtRazonSocial.Text)
        str_Line = Replace(str_Line, "@GIRO", txtGiro.Text)
        str_Line = Replace(str_Line, "@DIRE", txtDireccion.Text)
        str_Line = Replace(str_Line, "@FONO", txtTelefono.Text)
        str_Line = Replace(str_Line, "@MAIL", txtMailContacto.Text)
        str_Line = Replace(str_Line, "@DATE", Format(FInstall, "yyyy-MM-dd"))
        str_Line = Replace(str_Line, "@SERV", txtSvr.Text)
        str_Line = Replace(str_Line, "@USER", txtUser.Text)
        str_Line = Replace(str_Line, "@PASS", txtPWD.Text)
        str_Line = Replace(str_Line, "@FVEN", Format(FVcto, "yyyy-MM-dd"))
        str_Line = Replace(str_Line, "@PAIS", cboPais.SelectedValue)
        str_Line = Replace(str_Line, "@CIUD", cboCiudad.SelectedValue)

        ' Removes every single quote from the whole line after substitution, so no apostrophe
        ' reaches the quoted literals that ImportarDatos builds.
        str_Line = Replace(str_Line, "'", "")

    End Sub

    Public Function ImportarDatos(ByVal Archivo As String) As Boolean
        Dim bnln As Boolean = True
        Try
            Using readerCStructure As New System.IO.StreamReader(Archivo)

                Dim Line As String = ""
                Dim str_SQL As String = ""
                Dim str_Cnn As String = str_Conexion
                str_Cnn = Replace(str_Cnn, "@USR", txtUser.Text)
                str_Cnn = Replace(str_Cnn, "@PWD", txtPWD.Text)
                str_Cnn = Replace(str_Cnn, "@SVR", txtSvr.Text)
                str_Cnn = Replace(str_Cnn, "@DATA", txtBD.Text)
                Dim TablaActualizar As String
                Dim TipoDato As String
                Dim i As Integer
                TablaActualizar = readerCStructure.ReadLine
                TipoDato = readerCStructure.ReadLine
                Do
                    Line = readerCStructure.ReadLine
                    ' Comparing a string with Nothing in VB treats Nothing as "", so blank lines
                    ' are skipped as well as the end of file.
                    If Line <> Nothing Then
                        'Reemplazando los elementos dentro del programa
                        Reemplazar_Datos(Line)
                        'Pasando a la SQL
                        str_SQL = ""
                        ' Builds the values list by type. An empty field gives NULL, C gives a
                        ' quoted string, D gives a datetime converted with style 20, and anything
                        ' else is inserted as typed. For example, types "N|C|C" and line
                        ' "1|Norte|" give "insert T values (1, 'Norte', NULL)". A data line with
                        ' more fields than the type line fails on the index, and the Catch reports
                        ' it.
                        For i = 0 To Line.Split("|").Length - 1
                            If Line.Split("|")(i) = "" Then
                                str_SQL &= "NULL, "
                            Else
                                If TipoDato.Split("|")(i) = "C" Then
                                    str_SQL &= "'" & Line.Split("|")(i) & "', "
                                ElseIf TipoDato.Split("|")(i) = "D" Then
                                    str_SQL &= "convert(datetime, '" & Line.Split("|")(i) & "', 20), "
                                Else
                                    str_SQL &= Line.Split("|")(i) & ", "
                                End If
                            End If
                        Next
                        ' Mid drops the trailing ", " left by the last field.
                        str_SQL = "insert " & TablaActualizar & " values (" & Mid(str_SQL, 1, Len(str_SQL) - 2) & ")"
                        clsConexion.Execute(str_SQL, , str_Cnn)
                        If clsConexion.getError <> "" Then
                            Throw New Exception("Error (C201) al inicializar Sistema - " & Archivo & "." & vbCrLf & "Contactese con personal de IXTADOR Solutions Ltda." & vbCrLf & vbCrLf & "www.alvilia.cl " & vbCrLf & "info@alvilia.cl - contacto@alvilia.cl")
                        End If
                        str_SQL = ""
                        BarraP.Refresh()

                    End If
                Loop Until Line Is Nothing

                readerCStructure.Close()
            End Using

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "error")
            bnln = False
        End Try
        Return bnln
    End Function
#End Region

    ''' <summary>
    ''' Every change of these boxes sets them back to True, so once a step ticks one it can never be
    ''' cleared, whether by the user or by a later retry.
    ''' </summary>
    Private Sub chkBD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBD.CheckedChanged
        Me.chkBD.Checked = True
    End Sub
    Private Sub chkTablas_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTablas.CheckedChanged
        Me.chkTablas.Checked = True
    End Sub
    Private Sub chkSP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSP.CheckedChanged
        Me.chkSP.Checked = True
    End Sub
    Private Sub chkFun_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFun.CheckedChanged
        Me.chkFun.Checked = True
    End Sub
    Private Sub chktblGral_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chktblGral.CheckedChanged
        Me.chktblGral.Checked = True
    End Sub
    Private Sub chkConf_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkConf.CheckedChanged
        Me.chkConf.Checked = True
    End Sub
    Private Sub cmdFinalizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinalizar.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Rebinds the city combo to the cities of the chosen country. The binding is removed before
    ''' Items.Clear, because items cannot be cleared while a DataSource is set. Binding the table
    ''' shows its DefaultView, so the RowFilter on the country id limits the list; the city
    ''' selection is then cleared so one must be chosen again.
    ''' </summary>
    Private Sub cboPais_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPais.SelectedIndexChanged
        If cboPais.SelectedIndex <> -1 Then
            cboCiudad.DataSource = Nothing
            cboCiudad.Items.Clear()
            dsCiudad = dsPais.Tables(1)
            dsCiudad.DefaultView.RowFilter = "pais_id_pais='" & cboPais.SelectedValue & "'"
            cboCiudad.DataSource = dsCiudad
            cboCiudad.ValueMember = "CIUD_ID_CIUDAD"
            cboCiudad.DisplayMember = "CIUD_DESCRIPCION"
            cboCiudad.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' While Timer1 is enabled during the install, each tick repaints the progress bar and the step
    ''' label.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        BarraP.Refresh()
        lblProceso.Refresh()
    End Sub
End Class
