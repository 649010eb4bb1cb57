' Reads application-wide settings from the Visual Basic registry settings store (GetSetting) into
' public module fields, decrypting connection values through Criptografia, and then uses those
' fields to style forms and toolbars, connect Crystal Reports documents, select combo items by
' code, and create directory paths. Cargar_Variables must run first, because the other routines
' read what it fills: ModuloName, sel_Empresa, image paths, company data and database credentials.
' For each form, ConfiguraFRM must run before ConfiguraBotonera, since it loads the b* button
' flags that ConfiguraBotonera reads. The combo helpers expect item text of the form
' "description|code".
Imports clsAdmin.clsUsuario
Imports Conection
Module modGeneral


    Public _dtoRepuestoCancel As Boolean = False

    Public FACT_TIPO_DOCTO As Integer
    Public grl_ServerMail As String
    Public grl_UserMail As String
    Public grl_PasswordMail As String
    Public grl_PortMMail As String
    Public grl_SSLMail As String

    '********************************************************************************************************************
    '*** Definiciones generales para la Aplicación
    '********************************************************************************************************************
    Public strRetorno As String
    Public strTipoCte As String
    Public str_Impresora As String
    ''' <summary>
    ''' Filled by Cargar_Variables with the same decrypted value as cnn_Conexion.
    ''' </summary>
    Public str_Conexion As String
    Public GuiaRetiro As Boolean = False
    Public cnn_Conexion As String
    Public mod_Conexion As String
    ''' <summary>
    ''' These four decrypted values are what Cargar_Informes and Cargar_Informe pass to the report's
    ''' first data source connection.
    ''' </summary>
    Public str_Servidor As String
    Public str_BD As String
    Public str_User As String
    Public str_Password As String
    Public grl_IdUsuario As String
    Public grl_PERS_ID As Integer
    Public grl_NombreUsuario As String
    ''' <summary>
    ''' Copied from sel_Empresa at the end of Cargar_Variables, as are grl_IdSucursal and
    ''' grl_Sucursal from the selection values.
    ''' </summary>
    Public grl_IdEmpresa As String
    Public grl_RutEmpresa As String
    Public grl_DVEmpresa As String
    Public grl_Razon_Social As String
    Public grl_IdSucursal As String
    Public grl_Sucursal As String
    Public grl_Logo As String
    Public grl_Direccion As String
    Public grl_Pais As String
    Public grl_Ciudad As String
    Public grl_RutUsu As String
    Public grl_Comuna As String
    Public grl_Giro As String
    Public grl_PerfilUsuario As String

    '''''' SelvaTec GRALES
    Public grl_ColorFondoMDI As String
    ''' <summary>
    ''' Decrypted from the shared SelvaTec/GRALES section, unlike cnn_Conexion, which comes from the
    ''' ModuloName section of the selected company.
    ''' </summary>
    Public grl_Conexion As String
    ''' <summary>
    ''' ConfiguraFRM uses this file as the form background when it exists; otherwise it falls back
    ''' to grl_ColorFondoFRM as a color name.
    ''' </summary>
    Public grl_ImagenFondoMDI As String
    Public grl_ColorFondoFRM As String
    Public grl_IconoSistema As String

    '* Para Botonera
    Public grl_ImgFondoBotonera As String
    Public grl_ImgCancelar As String
    Public grl_ImgEliminar As String
    Public grl_ImgImprimir As String
    Public grl_ImgBuscar As String
    Public grl_ImgGrabar As String
    Public grl_ImgAgregar As String
    Public grl_ImgQuitar As String
    Public grl_ImgContDesCont As String
    Public grl_ImgActualizar As String

    Public grl_FondoLeft As String
    Public grl_FondoMenu As String
    Public grl_FondoSistemas As String
    Public grl_FondoTitulo As String
    Public grl_FondoToolBar As String
    Public grl_ColorLetraMenu As String

    '*** Directorios
    Public grl_DirSist As String
    Public grl_DirArchivos As String
    Public grl_DirImagenes As String


    '********************************************************************************************************************
    '*** Datos de la Empresa y Sucursal Seleccionada
    '********************************************************************************************************************
    Public sel_Empresa As String
    Public sel_EmpresaNombre As String
    Public sel_Sucursal As String
    Public sel_SucursalNombre As String

    Public grl_Nuevo As Boolean = False
    Public Solo_Inputables As Boolean = False
    Public grl_Vigencia As String = "S"

    '**************************************
    '* Definiciones para Botonera
    '**************************************
    Public bGrabar As String
    Public bEliminar As String
    Public bBuscar As String
    Public bImprimir As String
    Public bCancelar As String
    Public bOtro01 As String
    Public bOtro02 As String
    Public bOtro03 As String

    ''' <summary>
    ''' Taken from the ProductName in the executing assembly's version info and used as the
    ''' application name for module-specific registry keys.
    ''' </summary>
    Public ModuloName As String

    '''''' SelvaTec GRALES
    Public Sub ConfiguraFRM(ByRef FRM As Form, _
                            Optional ByVal Busqueda As Boolean = False, _
                            Optional ByVal Grabar As Boolean = False, _
                            Optional ByVal Eliminar As Boolean = False, _
                            Optional ByVal Informe As Boolean = False)

        Dim PbLogo As New PictureBox

        ' The logo path is stored under the SelvaTec application in the selected company's
        ' section.
        Dim Logo As String = GetSetting("SelvaTec", sel_Empresa, "Logo", "")
        PbLogo.Visible = False
        If Not Logo = "" Then
            If System.IO.File.Exists(Logo) Then
                PbLogo.Image = Image.FromFile(Logo)
                PbLogo.Visible = True
            End If
        End If
        PbLogo.SizeMode = PictureBoxSizeMode.StretchImage
        PbLogo.Size = New Size(100, 50)
        PbLogo.Location = New Point(0, 0)
        ' The PictureBox is added even when no logo file exists; it then stays hidden in the
        ' 100x50 area at the top-left corner.
        FRM.Controls.Add(PbLogo)

        ' File.Exists returns False for an empty or missing path, so an unset image setting falls
        ' through to the color name.
        If System.IO.File.Exists(grl_ImagenFondoMDI) Then
            FRM.BackgroundImage = Image.FromFile(grl_ImagenFondoMDI)
            FRM.BackgroundImageLayout = ImageLayout.Stretch
        Else
            FRM.BackColor = System.Drawing.Color.FromName(grl_ColorFondoFRM)
        End If


        If Busqueda = False Then
            ' Image.FromFile fails when grl_ImgFondoBotonera is empty or points to a missing file,
            ' so forms with a toolbar need that setting.
            FRM.Controls("pnlBotonera").Controls("Botonera").BackgroundImage = Image.FromFile(grl_ImgFondoBotonera)
            FRM.Controls("pnlBotonera").BackColor = Color.Transparent
        End If

        FRM.WindowState = FormWindowState.Normal
        FRM.MaximizeBox = False
        FRM.MinimizeBox = False
        FRM.FormBorderStyle = FormBorderStyle.FixedToolWindow
        FRM.StartPosition = FormStartPosition.CenterScreen
        FRM.KeyPreview = True

        ' A leading space is prepended on every call, so calling this twice on one form adds two
        ' spaces.
        FRM.Text = " " & FRM.Text

        If Informe = False Then
            ' Keys are looked up as ModuloName / form Name / button name, so renaming a form loses
            ' its button permissions and all its buttons become hidden.
            bGrabar = GetSetting(ModuloName, FRM.Name, "Grabar", "")
            bEliminar = GetSetting(ModuloName, FRM.Name, "Eliminar", "")
            bBuscar = GetSetting(ModuloName, FRM.Name, "Buscar", "")
            bImprimir = GetSetting(ModuloName, FRM.Name, "Imprimir", "")
            bCancelar = GetSetting(ModuloName, FRM.Name, "Cancelar", "")
            bOtro01 = GetSetting(ModuloName, FRM.Name, "Otro01", "")
            bOtro02 = GetSetting(ModuloName, FRM.Name, "Otro02", "")
            bOtro03 = GetSetting(ModuloName, FRM.Name, "Otro03", "")
        End If

    End Sub

    ''' <summary>
    ''' Reads the encrypted "Conexion" value from the given application and section, assigns it to
    ''' Dato_Encriptado, and returns the Dato_DesEncriptado property of the same Criptografia
    ''' instance.
    ''' </summary>
    Public Function Buscar_Conexion(ByVal _Modulo As String, ByVal _Empresa As String) As String

        Dim DatoC As New Criptografia

        DatoC.Dato_Encriptado = GetSetting(_Modulo, _Empresa, "Conexion", "")
        Return DatoC.Dato_DesEncriptado

    End Function


    ''' <summary>
    ''' The order matters: sel_Empresa is read before any company-section key, and ModuloName is
    ''' computed before any module key. A single Criptografia instance is reused by assigning
    ''' Dato_Encriptado and then reading Dato_DesEncriptado for each encrypted value.
    ''' </summary>
    Public Sub Cargar_Variables()

        Dim DatoC As Criptografia

        DatoC = New Criptografia
        DatoC.Dato_Encriptado = GetSetting("SelvaTec", "GRALES", "Conexion", "")
        grl_Conexion = DatoC.Dato_DesEncriptado

        sel_Empresa = GetSetting("SelvaTec", "SELECTION", "IdEmpresa", "")
        sel_Sucursal = GetSetting("SelvaTec", "SELECTION", "IdSucursal", "")
        sel_SucursalNombre = GetSetting("SelvaTec", "SELECTION", "Sucursal", "")

        Dim objAssemblyExec As Object
        objAssemblyExec = System.Reflection.Assembly.GetExecutingAssembly().Location
        ModuloName = System.Diagnostics.FileVersionInfo.GetVersionInfo(objAssemblyExec).ProductName


        ' sel_EmpresaNombre and grl_Razon_Social are both read from the same RazonSocial key.
        sel_EmpresaNombre = GetSetting("SelvaTec", sel_Empresa, "RazonSocial", "")
        DatoC.Dato_Encriptado = GetSetting(ModuloName, sel_Empresa, "Conexion", "")

        cnn_Conexion = DatoC.Dato_DesEncriptado
        str_Conexion = cnn_Conexion

        DatoC.Dato_Encriptado = GetSetting(ModuloName, sel_Empresa, "Server", "")
        str_Servidor = DatoC.Dato_DesEncriptado
        DatoC.Dato_Encriptado = GetSetting(ModuloName, sel_Empresa, "Data", "")
        str_BD = DatoC.Dato_DesEncriptado
        DatoC.Dato_Encriptado = GetSetting(ModuloName, sel_Empresa, "User", "")
        str_User = DatoC.Dato_DesEncriptado
        DatoC.Dato_Encriptado = GetSetting(ModuloName, sel_Empresa, "PWD", "")
        str_Password = DatoC.Dato_DesEncriptado

        'Directorios
        grl_DirImagenes = GetSetting(ModuloName, sel_Empresa, "DirImagenes", "")
        grl_DirArchivos = GetSetting(ModuloName, sel_Empresa, "DirArchivos", "")

        'Datos GDMaster
        grl_ColorFondoMDI = GetSetting("SelvaTec", "GRALES", "ColorFondoMDI", "")
        grl_ImagenFondoMDI = GetSetting("SelvaTec", "GRALES", "ImagenFondoMDI", "")
        grl_ColorFondoFRM = GetSetting("SelvaTec", "GRALES", "ColorFondoFRM", "")
        grl_IconoSistema = GetSetting("SelvaTec", "GRALES", "IconoSistema", "")

        '* botonera
        grl_ImgFondoBotonera = GetSetting("SelvaTec", "GRALES", "ImgFondoBotonera", "")

        grl_ImgCancelar = GetSetting("SelvaTec", "GRALES", "ImgCancelar", "")
        grl_ImgGrabar = GetSetting("SelvaTec", "GRALES", "ImgGrabar", "")
        grl_ImgEliminar = GetSetting("SelvaTec", "GRALES", "ImgEliminar", "")
        grl_ImgImprimir = GetSetting("SelvaTec", "GRALES", "ImgImprimir", "")
        grl_ImgBuscar = GetSetting("SelvaTec", "GRALES", "ImgBuscar", "")

        grl_FondoLeft = GetSetting("SelvaTec", "GRALES", "FondoLeft", "")


        grl_FondoMenu = GetSetting("SelvaTec", "GRALES", "FondoMenu", "")
        grl_FondoSistemas = GetSetting("SelvaTec", "GRALES", "FondoSistemas", "")
        grl_FondoTitulo = GetSetting("SelvaTec", "GRALES", "FondoTitulo", "")
        grl_FondoToolBar = GetSetting("SelvaTec", "GRALES", "FondoToolBar", "")
        grl_ColorLetraMenu = GetSetting("SelvaTec", "GRALES", "ColorLetraMenu", "")
        grl_DirSist = GetSetting("SelvaTec", "GRALES", "DirSist", "")

        ' User identity comes from the shared GRALES section, not from the company section, so it
        ' is the same for every company.
        grl_IdUsuario = GetSetting("SelvaTec", "GRALES", "IdUsuario", "")
        grl_NombreUsuario = GetSetting("SelvaTec", "GRALES", "NombreUsuario", "")
        grl_PerfilUsuario = GetSetting("SelvaTec", "GRALES", "PerfilUsuario", "")

        grl_RutEmpresa = GetSetting("SelvaTec", sel_Empresa, "RUTEmpresa", "")
        grl_DVEmpresa = GetSetting("SelvaTec", sel_Empresa, "DVEmpresa", "")

        grl_Razon_Social = GetSetting("SelvaTec", sel_Empresa, "RazonSocial", "")
        grl_Direccion = GetSetting("SelvaTec", sel_Empresa, "Direccion", "")
        grl_Pais = GetSetting("SelvaTec", sel_Empresa, "Pais", "")
        grl_Ciudad = GetSetting("SelvaTec", sel_Empresa, "Ciudad", "")
        grl_Comuna = GetSetting("SelvaTec", sel_Empresa, "Comuna", "")
        grl_Giro = GetSetting("SelvaTec", sel_Empresa, "Giro", "")

        grl_IdEmpresa = sel_Empresa
        grl_IdSucursal = sel_Sucursal
        grl_Sucursal = sel_SucursalNombre


    End Sub

    ''' <summary>
    ''' Matches each toolbar item by its Name; only the eight known names receive an image, a
    ''' tooltip and a visibility state. For example, with bGrabar = "S" the item named Grabar is
    ''' shown, and with bGrabar = "" it is hidden. Otro01 to Otro03 reuse the search image and the
    ''' "Buscar" tooltip.
    ''' </summary>
    Public Sub ConfiguraBotonera(ByRef BTN As ToolStrip)

        Dim i As Integer
        Dim ImgB As String = ""
        Dim strVisible As Boolean = True
        Dim Tip As String = ""

        For i = 0 To BTN.Items.Count - 1
            ' Resetting the path on each pass leaves items with other names untouched.
            ImgB = ""
            Select Case BTN.Items(i).Name

                Case "Cancelar"
                    ImgB = grl_ImgCancelar
                    Tip = "Cancelar"
                    strVisible = IIf(bCancelar = "S", True, False)
                Case "Grabar"
                    ImgB = grl_ImgGrabar
                    Tip = "Grabar"
                    strVisible = IIf(bGrabar = "S", True, False)
                Case "Imprimir"
                    ImgB = grl_ImgImprimir
                    Tip = "Imprimir"
                    strVisible = IIf(bImprimir = "S", True, False)

                Case "Eliminar"
                    ImgB = grl_ImgEliminar
                    Tip = "Eliminar"
                    strVisible = IIf(bEliminar = "S", True, False)

                Case "Buscar"
                    ImgB = grl_ImgBuscar
                    Tip = "Buscar"
                    strVisible = IIf(bBuscar = "S", True, False)
                Case "Otro01"
                    ImgB = grl_ImgBuscar
                    Tip = "Buscar"
                    strVisible = IIf(bOtro01 = "S", True, False)
                Case "Otro02"
                    ImgB = grl_ImgBuscar
                    Tip = "Buscar"
                    strVisible = IIf(bOtro02 = "S", True, False)
                Case "Otro03"
                    ImgB = grl_ImgBuscar
                    Tip = "Buscar"
                    strVisible = IIf(bOtro03 = "S", True, False)
            End Select

            ' When the image setting is empty, the item keeps its designer image and visibility
            ' whatever its flag says, because visibility is applied only inside this block.
            If Not ImgB = "" Then
                Dim imgAnterior As Image = BTN.Items(i).Image
                ' Copying into a new Bitmap lets the Using block dispose the file-backed image, so
                ' the image file is not left locked.
                Using imgArchivo As Image = Image.FromFile(ImgB)
                    BTN.Items(i).Image = New Bitmap(imgArchivo)
                End Using
                ' The replaced image is disposed only after the new one is assigned, so the item
                ' never refers to a disposed image.
                If imgAnterior IsNot Nothing Then imgAnterior.Dispose()
                BTN.Items(i).ToolTipText = Tip
                BTN.Items(i).Visible = strVisible
            End If


        Next


    End Sub

    ''' <summary>
    ''' Works on a report that is already loaded. It points the first data source connection at the
    ''' decrypted server credentials, verifies the database, and fills four parameters from company
    ''' data, so the report must declare parameters with those names.
    ''' </summary>
    Public Sub Cargar_Informes(ByRef RPT As CrystalDecisions.CrystalReports.Engine.ReportDocument)


        RPT.DataSourceConnections.Item(0).SetConnection(str_Servidor, str_BD, str_User, str_Password)
        RPT.VerifyDatabase()
        ' valor parámetro a la razon social de la empresa por defecto
        RPT.SetParameterValue("Razon_Social", "" & grl_Razon_Social)
        RPT.SetParameterValue("Direccion", "" & grl_Direccion & ", " & grl_Comuna)
        RPT.SetParameterValue("Ciudad_Pais", "" & grl_Ciudad & ", " & grl_Pais)
        RPT.SetParameterValue("Giro", "" & grl_Giro)


    End Sub

    ''' <summary>
    ''' Loads the .rpt file and applies the same connection and parameters as Cargar_Informes. On
    ''' any failure it disposes the document and rethrows the original exception. On success the
    ''' caller owns the returned document and must dispose it.
    ''' </summary>
    Public Function Cargar_Informe(ByVal archivoRPT As String) As CrystalDecisions.CrystalReports.Engine.ReportDocument

        Dim reporRPT As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim conexion As New CrystalDecisions.Shared.ConnectionInfo
        Try
            reporRPT.Load(archivoRPT) 'Ruta info

            reporRPT.DataSourceConnections.Item(0).SetConnection(str_Servidor, str_BD, str_User, str_Password)
            reporRPT.VerifyDatabase()
            ' valor parámetro a la razon social de la empresa por defecto
            reporRPT.SetParameterValue("Razon_Social", "" & grl_Razon_Social)
            reporRPT.SetParameterValue("Direccion", "" & grl_Direccion & ", " & grl_Comuna)
            reporRPT.SetParameterValue("Ciudad_Pais", "" & grl_Ciudad & ", " & grl_Pais)
            reporRPT.SetParameterValue("Giro", "" & grl_Giro)
        Catch
            reporRPT.Dispose()
            Throw
        End Try


        Return reporRPT

    End Function

    ''' <summary>
    ''' Splits the combo's displayed Text on "|" and returns the second segment. For example,
    ''' "Repuesto A|15" gives "15" and "a|b|c" gives "b", while text without "|" gives "". Because
    ''' it reads Text and not the selected item, the result follows whatever the text currently
    ''' shows.
    ''' </summary>
    Public Function Rescata_Codigo_Combo(ByVal cb As ComboBox) As Object

        Dim Aux() As String
        Dim Codigo As Object = ""
        Aux = cb.Text.Split("|"c)
        If Aux.Length > 1 Then Codigo = Aux(1)

        Return Codigo
    End Function

    ''' <summary>
    ''' Finds the item whose code equals the trimmed VAR by selecting each item in turn.
    ''' SelectedIndexChanged fires for every step. If nothing matches, no item stays selected.
    ''' </summary>
    Public Sub Posicionar_ComboBox(ByVal cb As ComboBox, ByVal VAR As String)
        Dim I As Long

        ' Clearing first means an empty or blank VAR leaves the combo with nothing selected.
        cb.SelectedIndex = -1
        If Trim(VAR) <> "" Then
            cb.Hide()
            For I = 0 To cb.Items.Count - 1
                cb.SelectedIndex = I
                ' Only VAR is trimmed, so an item code with surrounding spaces, such as "15 ",
                ' never matches "15".
                If Rescata_Codigo_Combo(cb) = Trim(VAR) Then Exit For
            Next
            cb.Show()
            ' A bound combo set to -1 first moves to its first item, so -1 is set twice.
            If Rescata_Codigo_Combo(cb) <> Trim(VAR) Then cb.SelectedIndex = -1 : cb.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' When the path does not exist, rebuilds it one backslash-separated segment at a time and
    ''' creates each missing prefix. For "\\srv\share\a" the segments are "", "", "srv", "share",
    ''' "a". The prefixes at indexes 0 to 2 ("", "\\" and "\\srv") are skipped, "\\srv\share" is
    ''' only checked, and "\\srv\share\a" is created.
    ''' </summary>
    Public Sub VerificarDirectorios(ByVal str_Directorio As String)

        Dim i As Integer
        Dim str_dir As String

        Try
            str_dir = ""
            If Not System.IO.Directory.Exists(str_Directorio) Then

                For i = 0 To str_Directorio.Split("\"c).Length - 1
                    str_dir &= str_Directorio.Split("\"c)(i)

                    If Not (str_Directorio.StartsWith("\\") AndAlso i < 3) AndAlso Not System.IO.Directory.Exists(str_dir) Then
                        System.IO.Directory.CreateDirectory(str_dir)
                    End If
                    str_dir &= "\"
                Next

            End If
        Catch ex As Exception

            ' Any failure is wrapped in a new exception that carries only the original message
            ' text, not the original exception object.
            Throw New Exception("Error al verificar Directorio " & str_Directorio & "." & vbCrLf & vbCrLf & ex.Message)

        End Try

    End Sub

End Module
