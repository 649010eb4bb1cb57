Imports System.IO
Imports System.Configuration
Imports System.Globalization
Imports System.Threading

''' <summary>
''' The setup wizard's steps behind its key check (no key is made: the steps are called directly,
''' as Instalacion does) for a company and a database of their own, and the licence check's
''' refusals on configurations that the wizard writes into scratch copies of SelvaTec.exe.config.
''' </summary>
Public Class InicializacionTests
    Implements IDisposable

    Private Const BasePrueba As String = "GDWizPrueba"
    Private ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "gdwiz-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Asis As InitAPP.InicializacionSistema

    Public Sub New()
        Instalacion.Preparar()
        Directory.CreateDirectory(Carpeta)
        Borrar()
        Asis = New InitAPP.InicializacionSistema
        With Asis
            .Show()
            .txtSvr.Text = Servidor
            .txtUser.Text = Usuario
            .txtPWD.Text = Clave
            .txtBD.Text = BasePrueba
            .txtUbicacion.Text = Carpeta
            .txtRut.Text = "77888999"
            .txtDV.Text = "K"
            .txtRazonSocial.Text = "Quesos del Valle Ltda"
            .txtGiro.Text = "Quesos"
            .txtDireccion.Text = "Av. Sur 456"
            .txtTelefono.Text = "642300000"
            .txtContacto.Text = "Pedro Diaz"
            .txtMailContacto.Text = "pedro@valle.example"
            .cboPais.SelectedIndex = 1   'Argentina
            .cboCiudad.SelectedIndex = 1 'Mendoza: the list holds the cities of the country chosen
            .txtKey.Text = "ABC123DEF456ABC123DEF456ABC123"
            .FInstall = New Date(2026, 3, 4, 10, 30, 0)
            .FVcto = .FInstall.AddDays(45)
        End With
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Asis.Dispose()
        Borrar()
        Directory.Delete(Carpeta, True)
    End Sub

    Private Sub Borrar()
        Dim cnx As New Conection.Conexion
        cnx.Execute("DROP DATABASE IF EXISTS " & BasePrueba, , Conexion("Master"))
    End Sub

    Private Function Escribir(ByVal Nombre As String, ByVal ParamArray Lineas() As String) As String
        Dim Archivo As String = Path.Combine(Carpeta, Nombre)
        File.WriteAllLines(Archivo, Lineas)
        Return Archivo
    End Function

    ''' <summary>A scratch copy of the shipped SelvaTec.exe.config (DM, PRD and the look, no company),
    ''' beside an empty SelvaTec.exe; returns the exe path that Toma_Valores takes.</summary>
    Private Function Copia() As String
        Dim Exe As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Carpeta, Guid.NewGuid().ToString("N"))).FullName, "SelvaTec.exe")
        File.WriteAllText(Exe, "")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SelvaTec.exe.config"), Exe & ".config")
        Return Exe
    End Function

    Private Function Configurada(ByVal Inicio As Date, ByVal Vencimiento As Date) As Configuration
        Dim Exe As String = Copia()
        Asis.FInstall = Inicio
        Asis.FVcto = Vencimiento
        Asis.Toma_Valores(Exe)
        Assert.True(Asis.ConfigurarSistema())
        Return ConfigurationManager.OpenExeConfiguration(Exe)
    End Function

    <Fact>
    Public Sub PasosCreanOtraBaseConLosDatosDelAsistente()
        Assert.Equal("C", Asis.Validar_BD())
        Assert.True(Asis.CrearBasedeDatos())
        Assert.Equal("S", Asis.Validar_BD())
        Assert.True(Asis.CrearScript("CteTB.sql"))
        Assert.True(Asis.ImportarDatos(Escribir("PROPIETARIO.csv", "PROPIETARIO", "C|C|C|C|N|C|C|C|C",
                                                "@IDEM|@RSOC|@DIRE|@PAIS|@CIUD|@FONO|@GIRO|@MAIL|@DATE",
                                                "@IDEM|@SERV|@USER|@PASS||O'Brien|||@FVEN")))
        Assert.True(Asis.CrearDatosBasicos())

        Dim Filas = Consulta("SELECT * FROM " & BasePrueba & ".PROPIETARIO").Rows.Cast(Of DataRow).Select(Function(f) String.Join("|", f.ItemArray))
        Assert.Equal("77888999-K|" & Servidor & "|gdmaster|gdmaster||OBrien|||2026-04-18" & vbLf &
                     "77888999-K|Quesos del Valle Ltda|Av. Sur 456|AR|2|642300000|Quesos|pedro@valle.example|2026-03-04" & vbLf &
                     "77888999-K|Quesos del Valle Ltda|Av. Sur 456|Argentina|Mendoza|642300000|Pedro Diaz|pedro@valle.example|ABC123-DEF456-ABC123-DEF456-ABC123",
                     String.Join(vbLf, Filas.OrderBy(Function(f) f, StringComparer.Ordinal)))
    End Sub

    <Fact>
    Public Sub ErroresDeLosPasosSeMuestranConSuMensaje()
        Dim ok As Boolean = True
        Asis.txtPWD.Text = "otra"
        Dim Textos = Mensajes(Sub() Assert.Equal("", Asis.Validar_BD()))
        Assert.Contains("Access denied", Assert.Single(Textos))
        Asis.txtPWD.Text = Clave
        Assert.True(Asis.CrearBasedeDatos())

        'A batch that fails stops the script: the batches before it stay, the ones after it never run
        Dim Script As String = Escribir("Errado.sql", "CREATE TABLE PASO_UNO (X INT)", "GO", "CREATE TABLE PASO_DOS (", "GO", "CREATE TABLE PASO_TRES (X INT)", "GO")
        Textos = Mensajes(Sub() ok = Asis.CrearScript(Script))
        Assert.False(ok)
        Assert.StartsWith("Error (C201) al inicializar Sistema - " & Script & "." & vbCrLf, Assert.Single(Textos))
        Assert.Equal({"PASO_UNO"}, Consulta("SELECT TABLE_NAME FROM information_schema.TABLES WHERE TABLE_SCHEMA = ?", BasePrueba).Rows.Cast(Of DataRow).Select(Function(f) CStr(f(0))))

        'Without the tables, the import and the owner's row fail with their messages
        Dim Datos As String = Escribir("PROPIETARIO.csv", "PROPIETARIO", "C", "@IDEM")
        ok = True
        Textos = Mensajes(Sub() ok = Asis.ImportarDatos(Datos))
        Assert.False(ok)
        Assert.StartsWith("Error (C201) al inicializar Sistema - " & Datos & "." & vbCrLf, Assert.Single(Textos))
        ok = True
        Textos = Mensajes(Sub() ok = Asis.CrearDatosBasicos())
        Assert.False(ok)
        Assert.StartsWith("Error (I301) al inicializar Sistema." & vbCrLf, Assert.Single(Textos))
    End Sub

    <Fact>
    Public Sub ConfigurarSistemaEscribeLaConfiguracion()
        Asis.txtRut.Text = "77,888,999" 'as txtRut's LostFocus leaves it ("#,###")
        Dim c = Configurada(Asis.FInstall, Asis.FVcto).AppSettings.Settings
        Assert.Equal({Servidor, Usuario, Clave, BasePrueba, "77888999-K", "Quesos del Valle Ltda", "Av. Sur 456", "Argentina", "Mendoza", "642300000", "Pedro Diaz", "pedro@valle.example", "ABC123-DEF456-ABC123-DEF456-ABC123", "SELVATEC"},
                     {"Server", "User", "Password", "DataBase", "RUTEmpresa", "RazonSocial", "Direccion", "Pais", "Ciudad", "Telefono", "PContacto", "EmailContacto", "KeyProducto", "PRD"}.Select(Function(k) c(k).Value))
        Dim Cripto As New Conection.Criptografia
        Assert.Equal({"77888999-K", "Quesos del Valle Ltda", "ABC123-DEF456-ABC123-DEF456-ABC123", "20260304", "20260304", "20260418"},
                     {"DRE", "DNEE", "SNPE", "FIDP", "FUAC", "FVDP"}.Select(Function(k)
                                                                             Cripto.Dato_Encriptado = c(k).Value
                                                                             Return Cripto.Dato_DesEncriptado
                                                                         End Function))
    End Sub

    <Fact>
    Public Sub IntegridadRechazaDatosQueNoConcuerdanYFechasFueraDeRango()
        Dim Integridad As New InitAPP.IntegridadSistema
        Assert.Empty(Mensajes(Sub() Assert.Equal("I", Integridad.ValidarIntegridad(ConfigurationManager.OpenExeConfiguration(Copia()), "SelvaTec"))))

        Dim Rechazada = Sub(Config As Configuration)
                            Dim Textos = Mensajes(Sub() Assert.Equal("E", Integridad.ValidarIntegridad(Config, "SelvaTec")))
                            Assert.StartsWith("Este Producto se encuentra expirado." & vbCrLf, Assert.Single(Textos))
                        End Sub
        'ValidarIntegridad rebuilds its dates as dd/MM/yyyy for CDate, which reads them in the current
        'culture. Mono runs in the invariant culture (MM/dd/yyyy) when LANG names none: there these
        'checks would fail on the conversion instead (another message), or compare swapped dates.
        Dim Cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-CL")
        Try
            For Each Dato As String In {"RUTEmpresa", "RazonSocial", "KeyProducto"}
                Dim Config As Configuration = Configurada(Now, Now.AddDays(45))
                Config.AppSettings.Settings(Dato).Value &= "X"
                Rechazada(Config)
            Next
            Rechazada(Configurada(Now.AddDays(-46), Now.AddDays(-1))) 'expired
            Rechazada(Configurada(Now.AddDays(1), Now.AddDays(46)))   'installed after today: the clock went back
        Finally
            Thread.CurrentThread.CurrentCulture = Cultura
        End Try
    End Sub
End Class
