Imports System.Windows.Forms
Imports System
Imports System.IO
Imports System.Data
Imports System.Text
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography
Imports clsAdmin


Public Class ControlAcceso
    ''' <summary>
    ''' Checks integrity and licence during Load; its result decides whether the login form may
    ''' continue at all.
    ''' </summary>
    Private _integridad As New InitAPP.IntegridadSistema
    Private _ClsLogin As New Login
    Private _Cripto As New Conection.Criptografia
    Private _Empresas As New Empresa
    ''' <summary>
    ''' Counts every click on Aceptar for the life of the form and is never reset, so the limit
    ''' applies across all attempts, not per user.
    ''' </summary>
    Private veces As Integer = 0
    ''' <summary>
    ''' With 3, clicks one to three are checked normally; on the fourth click veces is 4, which is
    ''' greater than 3, so only the limit warning is shown.
    ''' </summary>
    Private Const NumeroIntentos As Integer = 3


    Public Sub New()
        InitializeComponent()
        ' Load is hooked here rather than with a Handles clause, so ControlAcceso_Load runs when
        ' the form is first shown.
        AddHandler Me.Load, AddressOf ControlAcceso_Load
    End Sub

    Private Sub ControlAcceso_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Configuracion As System.Configuration.Configuration

        'Integridad y licencia del sistema
        Configuracion = System.Configuration.ConfigurationManager.OpenExeConfiguration(Application.ExecutablePath)
        ' "I" runs the initialization dialog and "E" refuses start-up; in both cases the method
        ' exits with No and loads nothing. Any other code falls through to the normal start-up.
        Select Case _integridad.ValidarIntegridad(Configuracion, My.Application.Info.ProductName)
            Case "I"
                'Sistema no inicializado
                Dim Inicializacion As New InitAPP.InicializacionSistema
                ' The dialog receives the executable path before it is shown. It is disposed
                ' explicitly because a form shown with ShowDialog is not disposed when it closes.
                Inicializacion.Toma_Valores(Application.ExecutablePath)
                Inicializacion.ShowDialog()
                Inicializacion.Dispose()
                ' This run ends with No whatever the initialization dialog did.
                DialogResult = System.Windows.Forms.DialogResult.No
                Exit Sub
            Case "E"
                DialogResult = System.Windows.Forms.DialogResult.No
                Exit Sub
        End Select

        ' Order matters: Cargar_Configuracion sets cnn_Conexion, str_Conexion, grl_DirImagenes and
        ' grl_DirArchivos, and BuscarEmpresas reads all of them.
        Cargar_Configuracion()
        BuscarEmpresas()

        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        ' These labels come from the config file, not from the company rows that BuscarEmpresas
        ' reads.
        lblEmpresa.Text = System.Configuration.ConfigurationManager.AppSettings("RazonSocial")
        lblDireccion.Text = System.Configuration.ConfigurationManager.AppSettings("Direccion")
        lblRUT.Text = System.Configuration.ConfigurationManager.AppSettings("RUTEmpresa")
    End Sub

    ''' <summary>
    ''' Connection, folders and look of the system from the application settings, published in the
    ''' registry for the modules loaded by the menu.
    ''' </summary>
    Public Sub Cargar_Configuracion()
        ' The indexer returns Nothing for a key that is absent from appSettings, and that value is
        ' copied into the matching global.
        Dim Config As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings

        'Conexion
        cnn_Conexion = "Provider=SQLOLEDB.1;User ID=@USR;password=@PWD;Persist Security Info=true;Data Source=@SVR;Initial Catalog=@DATA"
        str_Servidor = Config("Server")
        str_User = Config("User")
        str_Password = Config("Password")
        str_BD = Config("DataBase")
        ' Each placeholder is swapped for its setting. For example, User "ventas" and DataBase
        ' "ERP" give "User ID=ventas;...;Initial Catalog=ERP". cnn_Conexion itself keeps the
        ' placeholders so that BuscarEmpresas can reuse it.
        str_Conexion = Replace(Replace(Replace(Replace(cnn_Conexion, "@USR", str_User), "@PWD", str_Password), "@SVR", str_Servidor), "@DATA", str_BD)

        'Directorios
        grl_DirSist = My.Application.Info.DirectoryPath
        ' Both paths end with a separator so callers can append names by plain concatenation, as
        ' BuscarEmpresas does for the logo and per-system folders.
        grl_DirImagenes = IO.Path.Combine(grl_DirSist, "images") & IO.Path.DirectorySeparatorChar
        grl_DirArchivos = IO.Path.Combine(grl_DirSist, "archivos") & IO.Path.DirectorySeparatorChar

        'Apariencia
        grl_ColorFondoMDI = Config("ColorFondoMDI")
        grl_ImagenFondoMDI = Config("ImagenFondoMDI")
        grl_ColorFondoFRM = Config("ColorFondoFRM")
        grl_IconoSistema = Config("IconoSistema")
        grl_ImgFondoBotonera = Config("ImgFondoBotonera")
        grl_ImgCancelar = Config("ImgCancelar")
        grl_ImgGrabar = Config("ImgGrabar")
        grl_ImgEliminar = Config("ImgEliminar")
        grl_ImgImprimir = Config("ImgImprimir")
        grl_ImgBuscar = Config("ImgBuscar")
        grl_FondoLeft = Config("FondoLeft")
        grl_FondoMenu = Config("FondoMenu")
        grl_FondoSistemas = Config("FondoSistemas")
        grl_FondoTitulo = Config("FondoTitulo")
        grl_FondoToolBar = Config("FondoToolBar")
        grl_ColorLetraMenu = Config("ColorLetraMenu")

        'Grabar Configuracion para los modulos (rutas completas)
        _Cripto.Dato_DesEncriptado = str_Conexion
        ' _Cripto works through two properties: the plain text is assigned first, then
        ' Dato_Encriptado is read. SaveSetting writes under the current user's VB and VBA Program
        ' Settings registry key, in the app "SelvaTec" and section "GRALES".
        SaveSetting("SelvaTec", "GRALES", "Conexion", _Cripto.Dato_Encriptado)
        SaveSetting("SelvaTec", "GRALES", "ColorFondoMDI", grl_ColorFondoMDI)
        SaveSetting("SelvaTec", "GRALES", "ImagenFondoMDI", grl_ImagenFondoMDI)
        SaveSetting("SelvaTec", "GRALES", "ColorFondoFRM", grl_ColorFondoFRM)
        SaveSetting("SelvaTec", "GRALES", "ColorLetraMenu", grl_ColorLetraMenu)
        SaveSetting("SelvaTec", "GRALES", "DirSist", grl_DirSist)
        ' The colour values above are stored as they are, but these image settings are stored as
        ' full paths. Path.Combine with the application folder turns "images\fondo.png" into
        ' "<dir>\images\fondo.png", and it leaves an already rooted value unchanged.
        For Each Clave As String In New String() {"IconoSistema", "ImgFondoBotonera", "ImgCancelar", "ImgGrabar", "ImgEliminar", "ImgImprimir", "ImgBuscar", "FondoLeft", "FondoMenu", "FondoSistemas", "FondoTitulo", "FondoToolBar"}
            SaveSetting("SelvaTec", "GRALES", Clave, IO.Path.Combine(grl_DirSist, Config(Clave)))
        Next
    End Sub

    Private Sub ControlAcceso_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Controlar Teclas
        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus like Tab, and Shift+Enter moves backwards. Handled stops the key
            ' from reaching the default button.
            e.Handled = True
            ProcessTabKey(Not e.Shift)
        End If
    End Sub

    ''' <summary>
    ''' Reads the companies and the per-system connections, then writes them to the registry. Table
    ''' 0 holds one row per company and Table 1 holds one row per system and company.
    ''' </summary>
    Public Sub BuscarEmpresas()
        Dim cstr_conexion As String

        _Empresas.strConexion = str_Conexion
        _Empresas.BuscarTXT = "*****"
        Try
            _Empresas.BuscarMasivo()
            ' A non-empty msgError is raised as an exception so one Catch covers both kinds of
            ' failure. On failure nothing is written and the form stays usable.
            If _Empresas.msgError <> "" Then Throw New Exception(_Empresas.msgError)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error !")
            Exit Sub
        End Try

        Dim RUT_G As clsValviria.RUT

        ' The registry section is the company ID, so a repeated ID overwrites the earlier row's
        ' values.
        For Each drwPrinc As DataRow In _Empresas.dsDataset.Tables(0).Rows

            RUT_G = New clsValviria.RUT
            ' The raw legal identifier is loaded into clsValviria.RUT, and its RUT and DV_Rut
            ' values are then stored as separate settings.
            RUT_G.Rut_Sin_Formato = drwPrinc("EMPR_ID_LEGAL_EMPRESA").ToString

            'Grabar Configuracion
            SaveSetting("SelvaTec", drwPrinc("EMPR_ID_Empresa").ToString, "RUTEmpresa", RUT_G.RUT)
            SaveSetting("SelvaTec", drwPrinc("EMPR_ID_Empresa").ToString, "DVEmpresa", RUT_G.DV_Rut)
            SaveSetting("SelvaTec", drwPrinc("EMPR_ID_Empresa").ToString, "RazonSocial", drwPrinc("EMPR_RAZON_SOCIAL").ToString)
            SaveSetting("SelvaTec", drwPrinc("EMPR_ID_Empresa").ToString, "Direccion", drwPrinc("EMPR_DIRECCION").ToString)
            SaveSetting("SelvaTec", drwPrinc("EMPR_ID_Empresa").ToString, "Pais", drwPrinc("PAIS_DESCRIPCION").ToString)
            SaveSetting("SelvaTec", drwPrinc("EMPR_ID_Empresa").ToString, "Ciudad", drwPrinc("CIUD_DESCRIPCION").ToString)
            SaveSetting("SelvaTec", drwPrinc("EMPR_ID_Empresa").ToString, "Comuna", drwPrinc("COMU_DESCRIPCION").ToString)
            SaveSetting("SelvaTec", drwPrinc("EMPR_ID_Empresa").ToString, "Giro", drwPrinc("EMPR_GIRO").ToString)
            ' grl_DirImagenes already ends with a separator, so the logo file name is appended
            ' directly.
            SaveSetting("SelvaTec", drwPrinc("EMPR_ID_Empresa").ToString, "Logo", grl_DirImagenes & drwPrinc("EMPR_LOGO").ToString)

        Next

        For Each drwDatos As DataRow In _Empresas.dsDataset.Tables(1).Rows

            ' The template is copied again for each row. Otherwise the second row would find its
            ' placeholders already replaced by the first row's values.
            cstr_conexion = cnn_Conexion

            cstr_conexion = Replace(cstr_conexion, "@USR", drwDatos("SIEM_DATA_PRODUCCION_USR").ToString)
            cstr_conexion = Replace(cstr_conexion, "@PWD", drwDatos("SIEM_DATA_PRODUCCION_PWD").ToString)
            cstr_conexion = Replace(cstr_conexion, "@SVR", drwDatos("SIEM_SERVIDOR_PRODUCCION").ToString)
            cstr_conexion = Replace(cstr_conexion, "@DATA", drwDatos("SIEM_DATA_PRODUCCION").ToString)

            ' _Cripto is shared by every write here, so each read of Dato_Encriptado must come
            ' right after the assignment it belongs to.
            _Cripto.Dato_DesEncriptado = cstr_conexion

            ' The app name is the system ID and the section is the company ID, so each system and
            ' company pair gets its own set of keys.
            SaveSetting(drwDatos("SIST_ID_SISTEMA").ToString, drwDatos("EMPR_ID_Empresa").ToString, "Conexion", _Cripto.Dato_Encriptado)

            'ENCRIPTAR Server,User,PWD,DATA Separadamente

            _Cripto.Dato_DesEncriptado = drwDatos("SIEM_SERVIDOR_PRODUCCION").ToString
            SaveSetting(drwDatos("SIST_ID_SISTEMA").ToString, drwDatos("EMPR_ID_Empresa").ToString, "Server", _Cripto.Dato_Encriptado)

            _Cripto.Dato_DesEncriptado = drwDatos("SIEM_DATA_PRODUCCION_USR").ToString
            SaveSetting(drwDatos("SIST_ID_SISTEMA").ToString, drwDatos("EMPR_ID_Empresa").ToString, "User", _Cripto.Dato_Encriptado)

            _Cripto.Dato_DesEncriptado = drwDatos("SIEM_DATA_PRODUCCION_PWD").ToString
            SaveSetting(drwDatos("SIST_ID_SISTEMA").ToString, drwDatos("EMPR_ID_Empresa").ToString, "PWD", _Cripto.Dato_Encriptado)

            _Cripto.Dato_DesEncriptado = drwDatos("SIEM_DATA_PRODUCCION").ToString
            SaveSetting(drwDatos("SIST_ID_SISTEMA").ToString, drwDatos("EMPR_ID_Empresa").ToString, "Data", _Cripto.Dato_Encriptado)

            ' Each system gets its own subfolder. For example, system "CONT" gets
            ' "<dir>\images\CONT\".
            SaveSetting(drwDatos("SIST_ID_SISTEMA").ToString, drwDatos("EMPR_ID_Empresa").ToString, "DirImagenes", grl_DirImagenes & drwDatos("SIST_ID_SISTEMA").ToString & "\")
            SaveSetting(drwDatos("SIST_ID_SISTEMA").ToString, drwDatos("EMPR_ID_Empresa").ToString, "DirArchivos", grl_DirArchivos & drwDatos("SIST_ID_SISTEMA").ToString & "\")

        Next

    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' No tells the caller that login was abandoned.
        DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()
    End Sub


    Private Sub cmdAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Dim Hash As MD5 = MD5.Create()

        ' The counter is incremented before the lookup, so successful and failed attempts both
        ' count towards the limit.
        veces += 1

        'Buscar_Usuario
        _ClsLogin.strConexion = str_Conexion
        _ClsLogin.IDUsuario = Me.txtUsuario.Text
        ' The password is sent as the uppercase hex MD5 of the typed text, never as the text
        ' itself.
        _ClsLogin.Password = getMd5Hash(Me.txtPassword.Text)

        ' The lookup runs even when the limit is already exceeded, and its result is then ignored.
        _ClsLogin.Buscar_Usuario()

        If veces <= NumeroIntentos Then

            If _ClsLogin.msgError = "" Then

                ' On success the session data is copied into globals for the other forms, and the
                ' user ID, name and profile are also published in the registry.
                grl_IdUsuario = Me.txtUsuario.Text
                grl_NombreUsuario = _ClsLogin.NombreUsuario

                grl_IdEmpresa = _ClsLogin.IDEmpresa
                grl_RutEmpresa = _ClsLogin.RutEmpresa
                grl_DVEmpresa = _ClsLogin.DVEmpresa
                grl_Razon_Social = _ClsLogin.RazonSocial
                grl_IdSucursal = _ClsLogin.IDSucursal
                grl_Sucursal = _ClsLogin.DescripcionSucursal
                grl_Logo = _ClsLogin.LogoEmpresa
                grl_Direccion = _ClsLogin.DireccionSucursal
                grl_Pais = _ClsLogin.PaisSucursal
                grl_Ciudad = _ClsLogin.CiudadSucursal
                grl_Comuna = _ClsLogin.ComunaSucursal
                grl_Giro = _ClsLogin.Giro
                grl_PerfilUsuario = _ClsLogin.PerfilUsuario

                SaveSetting("SelvaTec", "GRALES", "IdUsuario", grl_IdUsuario)
                SaveSetting("SelvaTec", "GRALES", "NombreUsuario", grl_NombreUsuario)
                SaveSetting("SelvaTec", "GRALES", "PerfilUsuario", grl_PerfilUsuario)

                'Abrir Menu Principal
                DialogResult = System.Windows.Forms.DialogResult.OK
                ' The form is hidden rather than closed while the menu opens; whether it then
                ' closes depends on Cerrar.
                Me.Hide()
                MenuPrincipal.Show()

                If Cerrar = True Then Me.Close()

            Else
                ' A failed lookup shows the error and leaves the form open for another try until
                ' the counter passes the limit.
                MsgBox(_ClsLogin.msgError, MsgBoxStyle.Critical, "Error !")
            End If
        Else
            ' Once the limit is passed, every later click shows this message again, because veces
            ' only grows.
            MsgBox("Ud. a sobrepasado el numero de intentos permitidos.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Advertencia")
            DialogResult = System.Windows.Forms.DialogResult.No
        End If

       
    End Sub


    ''' <summary>
    ''' The text is encoded with Encoding.Default, the system ANSI code page, so a non-ASCII
    ''' password can hash differently on machines set to different code pages. Each of the 16 bytes
    ''' becomes two hex digits, giving 32 characters; for example, byte 10 gives "0a", which becomes
    ''' "0A" after UCase.
    ''' </summary>
    Public Function getMd5Hash(ByVal input As String) As String

        '// Create a new instance of the MD5CryptoServiceProvider object.
        Dim md5Hasher As New MD5CryptoServiceProvider()

        'Convert the input string to a byte array and compute the hash.
        Dim data As Byte() = md5Hasher.ComputeHash(System.Text.Encoding.Default.GetBytes(input))

        'Create a new Stringbuilder to collect the bytes
        'and create a string.
        Dim sBuilder As New StringBuilder()

        'Loop through each byte of the hashed data 
        'and format each one as a hexadecimal string.
        Dim i As Integer
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next

        'Return the hexadecimal string.
        Return UCase(sBuilder.ToString())

    End Function

End Class
