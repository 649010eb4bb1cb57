' Holds the application-wide state shared by the forms: database settings, session and company
' data, theme image names and per-form button permissions, plus the helpers that apply them.
' ConfiguraFRM styles a form and loads that form's permission flags into the b-prefixed fields.
' ConfiguraBotonera reads those flags, so ConfiguraFRM must run first for the same form.
' Cargar_Informes and Cargar_Informe point a Crystal report at the str_ connection values and fill
' four standard parameters from the company fields.
Imports Conection.clsConexion
Imports clsValviria.clsValviria
Imports Conection.clsExec

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports System.Reflection

Module modGeneral

    Public Cerrar As Boolean
    Public strRetorno As String

    Public str_Conexion As String

    Public cnn_Conexion As String
    Public mod_Conexion As String
    Public dll_Conexion As String
    ''' <summary>
    ''' Both report loaders pass these four values to the first data source connection of each
    ''' report.
    ''' </summary>
    Public str_Servidor As String
    Public str_BD As String
    Public str_User As String
    Public str_Password As String

    Public grl_IdUsuario As String
    Public grl_NombreUsuario As String
    Public grl_IdEmpresa As String
    Public grl_RutEmpresa As String
    Public grl_DVEmpresa As String
    ''' <summary>
    ''' Razon_Social, Direccion, Comuna, Ciudad, Pais and Giro feed the standard report parameters.
    ''' </summary>
    Public grl_Razon_Social As String
    Public grl_IdSucursal As String
    Public grl_Sucursal As String
    Public grl_Logo As String

    Public grl_Direccion As String
    Public grl_Pais As String
    Public grl_Ciudad As String
    Public grl_Comuna As String
    Public grl_Giro As String

    Public grl_PerfilUsuario As String
    ''' <summary>
    ''' ConfiguraFRM uses the MDI background image when that file exists and otherwise falls back to
    ''' ColorFondoFRM, which holds a color name.
    ''' </summary>
    Public grl_ColorFondoMDI As String
    Public grl_ImagenFondoMDI As String
    Public grl_ColorFondoFRM As String
    Public grl_IconoSistema As String
    Public grl_ImgFondoBotonera As String

    Public grl_ImgCancelar As String
    Public grl_ImgGrabar As String
    Public grl_ImgEliminar As String
    Public grl_ImgImprimir As String
    Public grl_ImgBuscar As String

    Public grl_FondoLeft As String
    Public grl_FondoMenu As String
    Public grl_FondoSistemas As String
    Public grl_FondoTitulo As String
    Public grl_FondoToolBar As String
    Public grl_ColorLetraMenu As String

    Public grl_DirSist As String
    Public grl_DirArchivos As String
    Public grl_DirImagenes As String

    Public grp_Rut As String
    Public grp_RazonSocial As String

    ''' <summary>
    ''' sel_Empresa is the settings section under which each company's logo path is stored.
    ''' </summary>
    Public sel_Empresa As String
    Public sel_EmpresaNombre As String
    Public sel_Sucursal As String
    Public sel_SucursalNombre As String
   
    ''' <summary>
    ''' Permission flags: only the value "S" shows the matching button. ConfiguraFRM writes them for
    ''' each form and ConfiguraBotonera reads them.
    ''' </summary>
    Public bGrabar As String
    Public bEliminar As String
    Public bBuscar As String
    Public bImprimir As String
    Public bCancelar As String
    Public bOtro01 As String
    Public bOtro02 As String
    Public bOtro03 As String

    ''' <summary>
    ''' Set by ConfiguraFRM to the assembly's product name and used as the settings application name
    ''' when reading permissions.
    ''' </summary>
    Public ModuloName As String

    ''' <summary>
    ''' Applies the shared look to a form and loads its button permissions. Busqueda skips the
    ''' button-strip background, and Informe skips the stored permissions and enables only cancel
    ''' and print.
    ''' </summary>
    Public Sub ConfiguraFRM(ByRef FRM As Form, Optional Busqueda As Boolean = False, Optional Informe As Boolean = False)

        Dim strNameFile As String = Reflection.Assembly.GetExecutingAssembly.Location
        ModuloName = FileVersionInfo.GetVersionInfo(strNameFile).ProductName

        Dim recupLogo, ImageFileName As String
        Dim ExisteLogo As Boolean
        Dim picLogo As New PictureBox

        ' The logo path is stored per company. An empty or missing path leaves the logo box
        ' hidden, but the box is still added to the form.
        recupLogo = GetSetting("SelvaTec", sel_Empresa, "Logo", "")

        picLogo.Visible = False
        If recupLogo <> "" Then
            ExisteLogo = IO.File.Exists(recupLogo)
            If ExisteLogo Then
                picLogo.Image = Image.FromFile(recupLogo)
                picLogo.Visible = True
            End If
        End If

        picLogo.SizeMode = PictureBoxSizeMode.StretchImage
        picLogo.Size = New Size(100, 50)
        picLogo.Location = New Point(0, 0)

        FRM.Controls.Add(picLogo)

        ExisteLogo = IO.File.Exists(grl_ImagenFondoMDI)
        If ExisteLogo Then
            ' Image.FromFile keeps the file locked until it is disposed, so a copy is assigned and
            ' the original is released at End Using.
            Using imgFondo As Image = Image.FromFile(grl_ImagenFondoMDI)
                FRM.BackgroundImage = New Bitmap(imgFondo)
            End Using
            FRM.BackgroundImageLayout = ImageLayout.Stretch
        Else
            FRM.BackColor = Color.FromName(grl_ColorFondoFRM)
        End If

        If Not Busqueda Then
            ' Unless Busqueda is set, the form must contain a pnlBotonera control holding a
            ' Botonera control; otherwise the lookup yields Nothing and this line throws.
            FRM.Controls("pnlBotonera").Controls("Botonera").BackgroundImage = Image.FromFile(IO.Path.Combine(grl_DirSist, grl_ImgFondoBotonera))
            FRM.Controls("pnlBotonera").BackColor = Color.Transparent
        End If

        FRM.WindowState = FormWindowState.Normal

        FRM.MaximizeBox = False
        FRM.MinimizeBox = False
        FRM.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow

        FRM.StartPosition = FormStartPosition.CenterScreen

        FRM.KeyPreview = True

        ' Each call prepends one more space, so configuring the same form twice indents its title
        ' twice.
        FRM.Text = " " & FRM.Text

        If Not Informe Then
            ' Permissions are read by application name, form name and button. An unset value comes
            ' back empty, which hides the button.
            bGrabar = GetSetting(ModuloName, FRM.Name, "Grabar", "")
            bEliminar = GetSetting(ModuloName, FRM.Name, "Eliminar", "")
            bBuscar = GetSetting(ModuloName, FRM.Name, "Buscar", "")
            bImprimir = GetSetting(ModuloName, FRM.Name, "Imprimir", "")
            bCancelar = GetSetting(ModuloName, FRM.Name, "Cancelar", "")
            bOtro01 = GetSetting(ModuloName, FRM.Name, "Otro01", "")
            bOtro02 = GetSetting(ModuloName, FRM.Name, "Otro02", "")
            bOtro03 = GetSetting(ModuloName, FRM.Name, "Otro03", "")
        Else
            ' This branch does not assign the other flags, so they keep the values left by the
            ' form configured before.
            bCancelar = "S"
            bImprimir = "S"
        End If

    End Sub

    ''' <summary>
    ''' Sets the image, tooltip and visibility of items named Cancelar, Grabar, Imprimir, Eliminar,
    ''' Buscar and Otro01 to Otro03. Items with any other name are left untouched, because BTNImagen
    ''' stays empty for them.
    ''' </summary>
    Public Sub ConfiguraBotonera(ByRef BTN As ToolStrip)

        Dim BTNImagen As String = ""
        Dim BTNAyuda As String = ""
        Dim ok As Boolean = True

        For c As Integer = 0 To BTN.Items.Count - 1
            BTNImagen = ""
            Select Case BTN.Items(c).Name

                Case "Cancelar"
                    BTNImagen = grl_DirSist & "\" & grl_ImgCancelar
                    BTNAyuda = "Cancelar"
                    ' The button is visible only when its flag equals "S"; an empty flag hides it.
                    ok = IIf(bCancelar = "S", True, False)

                Case "Grabar"
                    BTNImagen = grl_DirSist & "\" & grl_ImgGrabar
                    BTNAyuda = "Grabar"
                    ok = IIf(bGrabar = "S", True, False)

                Case "Imprimir"
                    BTNImagen = grl_DirSist & "\" & grl_ImgImprimir
                    BTNAyuda = "Imprimir"
                    ok = IIf(bImprimir = "S", True, False)

                Case "Eliminar"
                    BTNImagen = grl_DirSist & "\" & grl_ImgEliminar
                    BTNAyuda = "Eliminar"
                    ok = IIf(bEliminar = "S", True, False)

                Case "Buscar"
                    BTNImagen = grl_DirSist & "\" & grl_ImgBuscar
                    BTNAyuda = "Buscar"
                    ok = IIf(bBuscar = "S", True, False)

                Case "Otro01"
                    ' The three extra buttons reuse the search image and tooltip but keep their
                    ' own permission flags.
                    BTNImagen = grl_DirSist & "\" & grl_ImgBuscar
                    BTNAyuda = "Buscar"
                    ok = IIf(bOtro01 = "S", True, False)

                Case "Otro02"
                    BTNImagen = grl_DirSist & "\" & grl_ImgBuscar
                    BTNAyuda = "Buscar"
                    ok = IIf(bOtro02 = "S", True, False)

                Case "Otro03"
                    BTNImagen = grl_DirSist & "\" & grl_ImgBuscar
                    BTNAyuda = "Buscar"
                    ok = IIf(bOtro03 = "S", True, False)

            End Select
            If BTNImagen <> "" Then
                ' Paths are joined with a backslash and then converted to the platform separator,
                ' so Sys\img.png becomes Sys/img.png where the separator is a slash. A missing
                ' image file throws here.
                BTN.Items(c).Image = Image.FromFile(Replace(BTNImagen, "\", IO.Path.DirectorySeparatorChar))
                BTN.Items(c).ToolTipText = BTNAyuda
                BTN.Items(c).Visible = ok
            End If
        Next

    End Sub

    Public Sub Cargar_Informes(ByRef RPT As ReportDocument)

        ' Requires a report with at least one data source connection; the shared server, database
        ' and credentials replace its stored ones.
        RPT.DataSourceConnections.Item(0).SetConnection(str_Servidor, str_BD, str_User, str_Password)
        RPT.VerifyDatabase()

        'Parametros Standard
        RPT.SetParameterValue("Razon_Social", "" & grl_Razon_Social)
        ' Prefixing "" turns an unset field into an empty string. For example, Direccion "Av 1"
        ' and Comuna "Centro" give "Av 1, Centro", while both unset give ", ".
        RPT.SetParameterValue("Direccion", "" & grl_Direccion & ", " & grl_Comuna)
        RPT.SetParameterValue("Ciudad_Pais", "" & grl_Ciudad & ", " & grl_Pais)
        RPT.SetParameterValue("Giro", "" & grl_Giro)

    End Sub


    ''' <summary>
    ''' Loads a report file by path and prepares it the same way as Cargar_Informes. The caller owns
    ''' the returned document and must dispose it.
    ''' </summary>
    Public Function Cargar_Informe(ByVal archivoRPT As String) As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim CRA As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim CCI As New CrystalDecisions.Shared.ConnectionInfo

        Try
            CRA.Load(archivoRPT)

            CRA.DataSourceConnections.Item(0).SetConnection(str_Servidor, str_BD, str_User, str_Password)
            CRA.VerifyDatabase()

            'Parametros Standard
            CRA.SetParameterValue("Razon_Social", "" & grl_Razon_Social)
            CRA.SetParameterValue("Direccion", "" & grl_Direccion & ", " & grl_Comuna)
            CRA.SetParameterValue("Ciudad_Pais", "" & grl_Ciudad & ", " & grl_Pais)
            CRA.SetParameterValue("Giro", "" & grl_Giro)
        Catch
            ' A failure in loading, connecting or setting parameters disposes the document before
            ' rethrowing, so a half-prepared report is never returned.
            CRA.Dispose()
            Throw
        End Try


        Return CRA

    End Function


    ''' <summary>
    ''' Returns the code of the selected item: the value of a bound combo, otherwise the text
    ''' after the last "|" (the fillers write the description, 200 spaces, "|" and the id).
    ''' </summary>
    Public Function Rescata_Codigo_Combo(ByVal cb As System.Windows.Forms.ComboBox)
        Dim Code As String = ""
        ' Split always yields at least one element, so for text without "|" the whole text is the
        ' code.
        Dim slide() As String = cb.Text.Split("|")

        If slide.Length > 0 Then
            Code = If(cb.ValueMember <> "", CStr(cb.SelectedValue), slide(slide.Length - 1))
        End If

        Return Code
    End Function

    ''' <summary>
    ''' Selects by code by trying each index until Rescata_Codigo_Combo matches the trimmed value. A
    ''' blank value just clears the selection.
    ''' </summary>
    Public Sub Posicionar_ComboBox(ByVal cb As System.Windows.Forms.ComboBox, ByVal VAR As String)
        cb.SelectedIndex = -1
        If Trim(VAR) <> "" Then
            cb.Hide()
            For I As Long = 0 To cb.Items.Count - 1
                ' Each assignment raises the combo's selection-change events, so their handlers
                ' run once for every item tried.
                cb.SelectedIndex = I
                ' The first item whose code equals the trimmed value wins. If none matches, no
                ' item stays selected.
                If Rescata_Codigo_Combo(cb) = Trim(VAR) Then
                    Exit For
                End If
            Next
            cb.Show()
            ' A bound combo set to -1 first moves to its first item, so -1 is set twice.
            If Rescata_Codigo_Combo(cb) <> Trim(VAR) Then cb.SelectedIndex = -1 : cb.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Counts two-character groups from the left until the first "00": "010200" gives 2, "0102"
    ''' gives 2 and "" gives 0. An odd trailing single character counts as a level.
    ''' </summary>
    Public Function NivelOpcion(OPC As String) As Integer
        Dim nv As Integer = 0
        For i As Integer = 1 To Len(OPC) Step 2
            If Mid(OPC, i, 2) <> "00" Then
                nv = nv + 1
            Else
                Exit For
            End If
        Next
        Return nv
    End Function


End Module
