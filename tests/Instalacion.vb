Imports System.IO

''' <summary>
''' The database as the setup wizard makes it, once per run, with the wizard's own steps after its
''' key check (no key is made: the steps are called directly), then what ControlAcceso's Load does
''' after a passed licence check.
''' </summary>
Public Module Instalacion
    Private _lista As Boolean = False
    Public Asistente As InitAPP.InicializacionSistema

    Public Sub Preparar()
        If _lista Then Exit Sub
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Dim cnx As New Conection.Conexion
        cnx.Execute("DROP DATABASE IF EXISTS " & BaseDatos, , Conexion("Master"))
        Assert.Equal("", cnx.getError)

        Asistente = New InitAPP.InicializacionSistema
        With Asistente
            .Show()
            .txtSvr.Text = Servidor
            .txtUser.Text = Usuario
            .txtPWD.Text = Clave
            .txtBD.Text = BaseDatos
            .txtUbicacion.Text = Path.GetTempPath()
            .txtRut.Text = "76123456"
            .txtDV.Text = "0"
            .txtRazonSocial.Text = "Lecheria del Sur SpA"
            .txtGiro.Text = "Lecheria"
            .txtDireccion.Text = "Los Aromos 123"
            .txtTelefono.Text = "642200000"
            .txtContacto.Text = "Ana Soto"
            .txtMailContacto.Text = "ana@lecheria.example"
            .cboPais.SelectedIndex = 0
            .cboCiudad.SelectedIndex = 0
            .FInstall = Now
            .FVcto = Now.AddDays(45)
            Assert.Equal("C", .Validar_BD())
            Assert.True(.CrearBasedeDatos())
            For Each Script As String In {"CteTB.sql", "CteSp.sql", "CteFn.sql"}
                Assert.True(.CrearScript(Script), Script)
            Next
            For Each Archivo As String In Directory.GetFiles(Environment.CurrentDirectory, "*.csv")
                Assert.True(.ImportarDatos(Path.GetFileName(Archivo)), Archivo)
            Next
            Assert.True(.CrearDatosBasicos())
            .Hide()
        End With

        Dim Acceso As New SelvaTec.ControlAcceso
        Acceso.Cargar_Configuracion()
        Acceso.BuscarEmpresas()
        _lista = True
    End Sub
End Module
