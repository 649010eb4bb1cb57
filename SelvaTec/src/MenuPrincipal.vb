' Builds the application's main MDI window. On load it reads the user's companies and branches,
' then the systems that user may use, and turns the selected system's menu rows into a top menu
' strip and a side tree. Llenar_Combos_EmpresaSucursal must run before Llenar_Sistemas, because
' the systems grid keeps only rows of the company chosen in cboEmpresa. Each menu item and tree
' node carries a pipe-separated Tag; clicking one stores its permission flags with SaveSetting and
' opens the named form as an MDI child. The shared Cerrar flag lets error paths close the window
' without the exit prompt.
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.IO

Public Class MenuPrincipal
    ''' <summary>
    ''' Data class for systems; its strConexion is set from str_Conexion before each query, and its
    ''' msgError is checked afterwards.
    ''' </summary>
    Dim _clsSistemas As New clsAdmin.Sistemas
    Dim _clsUsuario As New clsAdmin.USuarios
    ''' <summary>
    ''' Holds the last top-level menu item created by Llenar_Arbol; each one is also added to
    ''' m_admin, so only the reference is overwritten.
    ''' </summary>
    Private mnuOpcion As ToolStripMenuItem
    ''' <summary>
    ''' Table 0 lists systems per company, with their connection parts and image; table 1 lists menu
    ''' rows (MenuId, PadreId, Nivel, URL, permission flags). Both menu builders and the tree
    ''' builder read table 1.
    ''' </summary>
    Dim dsSistemas As New DataSet
    Dim dsEmpSuc As New DataSet

    ''' <summary>
    ''' When Cerrar is False the user must confirm. Yes ends the process at once with End, and No
    ''' cancels the close. When Cerrar is True, an error path already decided to close, so no prompt
    ''' is shown.
    ''' </summary>
    Private Sub MenuPrincipal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not Cerrar Then
            Dim Cancel As Boolean = e.Cancel
            Dim CloseReason As CloseReason = e.CloseReason
            ' If another handler already cancelled the close, no prompt appears and the close
            ' stays cancelled.
            If Cancel = False Then
                If MsgBox("¿Seguro que desea Salir?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, "Alerta") = MsgBoxResult.Yes Then
                    End
                Else
                    Cancel = True
                End If
            End If
            e.Cancel = Cancel
        End If
    End Sub
    ''' <summary>
    ''' The form stays hidden while loading and is shown only if at least one system row was loaded;
    ''' otherwise an error path has already called Close.
    ''' </summary>
    Private Sub MenuPrincipal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Visible = False
        Cerrar = False
        Cargar_Informacion()
        If grdSistema.Rows.Count > 0 Then
            Dim Formas As String = GetSetting("SelvaTec", "GRALES", "MenuLateral", "")
            ' A stored "0" means the user last hid the side panel, so the form starts with the
            ' panel hidden and the systems combo shown in its place.
            If Formas = "0" Then
                PanelLeft.Hide()
                Splitter2.Width = 0
                cboSistemas.Visible = True
            End If
            Me.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Also called by Recargar to rebuild everything. Icon and background images come from files
    ''' under grl_DirSist, so a missing file raises an exception here.
    ''' </summary>
    Public Sub Cargar_Informacion()
        'Carga Configuración 
        Me.Icon = New System.Drawing.Icon(IO.Path.Combine(grl_DirSist, grl_IconoSistema))
        PanelLeft.BackgroundImage = System.Drawing.Image.FromFile(IO.Path.Combine(grl_DirSist, grl_FondoLeft))
        ToolStrip.BackgroundImage = System.Drawing.Image.FromFile(IO.Path.Combine(grl_DirSist, grl_FondoToolBar))
        m_admin.BackgroundImage = System.Drawing.Image.FromFile(IO.Path.Combine(grl_DirSist, grl_FondoMenu))
        m_admin.ForeColor = System.Drawing.Color.FromName(grl_ColorLetraMenu)
        lblUsuario.Text = grl_NombreUsuario
        ' Must come before Llenar_Sistemas: the grid filter compares each system row with
        ' cboEmpresa.SelectedValue.
        Llenar_Combos_EmpresaSucursal()

        Llenar_Sistemas()
        If grdSistema.Rows.Count > 0 Then
            Llenar_Arbol()
            ' Indices 0, 1 and 2 are the folder, form and selected-form icons that Llenar_Arbol
            ' and Crear_Hijos assign to tree nodes.
            ImageList1.Images.Add(0, Image.FromFile(grl_DirImagenes & "carpeta_16x16-32.gif"))
            ImageList1.Images.Add(1, Image.FromFile(grl_DirImagenes & "form_16x16-32.gif"))
            ImageList1.Images.Add(2, Image.FromFile(grl_DirImagenes & "form-edit_16x16-32.gif"))
        End If
    End Sub
    ''' <summary>
    ''' Loads systems for the current user, company, branch and the "WIN" kind into dsSistemas. An
    ''' error reported by the data class, or any exception, shows a message, sets Cerrar and closes
    ''' the form without the exit prompt.
    ''' </summary>
    Private Sub Llenar_Sistemas()
        Try
            _clsSistemas.strConexion = str_Conexion
            dsSistemas.Clear()
            grdSistema.RowHeadersVisible = False
            grdSistema.ColumnHeadersVisible = False
            dsSistemas = _clsSistemas.Buscar_Sistemas_Usuario_Menu(grl_IdUsuario, grl_IdEmpresa, grl_IdSucursal, "WIN")
            If _clsSistemas.msgError = "" Then
                Llenar_Grilla_Sistema()
            Else
                MsgBox(_clsSistemas.msgError, MsgBoxStyle.Critical, "ERROR")
                Cerrar = True
                Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "ERROR")
            Cerrar = True
            Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the systems grid and cboSistemas from dsSistemas table 0, keeping only rows of the
    ''' selected company. Grid columns are 0 image, 1 description, 2 system id and 3 connection
    ''' string. Both controls get rows in the same loop, so a cboSistemas index is also a grid row
    ''' index.
    ''' </summary>
    Public Sub Llenar_Grilla_Sistema()
        Dim i As Integer
        Dim Img As System.IO.FileInfo
        Dim strConexion As String
        Dim strImagen As String
        cboSistemas.Items.Clear()

        grdSistema.DataSource = Nothing
        grdSistema.Rows.Clear()
        If dsSistemas.Tables.Item(0).Rows.Count > 0 Then
            For i = 0 To dsSistemas.Tables.Item(0).Rows.Count - 1
                If cboEmpresa.SelectedValue = dsSistemas.Tables.Item(0).Rows(i).Item("EMPR_ID_EMPRESA") Then
                    grdSistema.Rows.Add()
                    ' Each system gets its own connection string: the cnn_Conexion template has
                    ' its @USR, @PWD, @SVR and @DATA placeholders replaced by that row's
                    ' production fields, and the result is kept in column 3.
                    strConexion = cnn_Conexion
                    strConexion = Replace(strConexion, "@USR", dsSistemas.Tables.Item(0).Rows(i).Item("SIEM_DATA_PRODUCCION_USR"))
                    strConexion = Replace(strConexion, "@PWD", dsSistemas.Tables.Item(0).Rows(i).Item("SIEM_DATA_PRODUCCION_PWD"))
                    strConexion = Replace(strConexion, "@SVR", dsSistemas.Tables.Item(0).Rows(i).Item("SIEM_SERVIDOR_PRODUCCION"))
                    strConexion = Replace(strConexion, "@DATA", dsSistemas.Tables.Item(0).Rows(i).Item("SIEM_DATA_PRODUCCION"))
                    grdSistema.Item(1, grdSistema.Rows.Count - 1).Value = dsSistemas.Tables.Item(0).Rows(i).Item("SIEM_DESCRIPCION")
                    cboSistemas.Items.Add(dsSistemas.Tables.Item(0).Rows(i).Item("SIEM_DESCRIPCION"))
                    grdSistema.Item(2, grdSistema.Rows.Count - 1).Value = dsSistemas.Tables.Item(0).Rows(i).Item("SIST_ID_SISTEMA")
                    grdSistema.Item(3, grdSistema.Rows.Count - 1).Value = strConexion
                    grdSistema.Rows.Item(grdSistema.Rows.Count - 1).Height = 40
                    ' SIST_URL_IMAGEN uses forward slashes, which become backslashes under
                    ' grl_DirImagenes; for example "iconos/a.png" becomes grl_DirImagenes &
                    ' "iconos\a.png". The image is set only if the file exists.
                    strImagen = grl_DirImagenes & Replace(dsSistemas.Tables.Item(0).Rows(i).Item("SIST_URL_IMAGEN"), "/", "\")
                    Img = New System.IO.FileInfo(strImagen)
                    If Img.Exists Then
                        grdSistema.Item(0, grdSistema.Rows.Count - 1).Value = Image.FromFile(strImagen)
                    End If
                End If
            Next
            ' Rows exist but none belong to the selected company (message p1), as opposed to no
            ' rows at all (message p2 below); both close the form without the exit prompt.
            If grdSistema.Rows.Count < 1 Then
                MsgBox("Usted no tiene acceso a los sistemas, favor contactese con su administrador(p1).", MsgBoxStyle.Critical, "ERROR")
                Cerrar = True
                Close()
                Exit Sub
            Else
                grdSistema.Height = grdSistema.Rows.Item(0).Height * (grdSistema.Rows.Count) - 1 + 6
            End If
        Else
            MsgBox("Usted no tiene acceso a los sistemas, favor contactese con su administrador (p2).", MsgBoxStyle.Critical, "ERROR")
            Cerrar = True
            Close()
            Exit Sub
        End If
        If grdSistema.Height > 300 Then grdSistema.Height = 300
        ' After Items.Clear the combo index is -1, so setting it here raises SelectedIndexChanged,
        ' which rebuilds the menus for the current grid row.
        cboSistemas.SelectedIndex = grdSistema.CurrentRow.Index
    End Sub

    ''' <summary>
    ''' Toggles the side panel and stores the choice as MenuLateral "0" (hidden) or "1" (shown),
    ''' which MenuPrincipal_Load reads on the next start.
    ''' </summary>
    Private Sub PrintPreviewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripButton.Click
        If PanelLeft.Visible = True Then
            PanelLeft.Hide()
            Splitter2.Width = 0
            cboSistemas.Visible = True
            SaveSetting("SelvaTec", "GRALES", "MenuLateral", "0")
        Else
            cboSistemas.Visible = False
            Splitter2.Visible = True
            PanelLeft.Visible = True
            SaveSetting("SelvaTec", "GRALES", "MenuLateral", "1")
        End If
    End Sub

    ''' <summary>
    ''' Shows only the direct child MenuStrip whose Name equals the current grid row's system id
    ''' (column 2) and hides the others. The type test compares the full type name, so a subclass of
    ''' MenuStrip is not matched.
    ''' </summary>
    Public Sub Activar_Menu()
        Dim enumerator As IEnumerator = Me.Controls.GetEnumerator
        While enumerator.MoveNext
            Dim control As Control = DirectCast(enumerator.Current, Control)
            If control.GetType.ToString = "System.Windows.Forms.MenuStrip" Then
                If grdSistema.CurrentRow.Cells(2).Value = control.Name Then
                    control.Visible = True
                Else
                    control.Visible = False
                End If
            End If
        End While
    End Sub
    ''' <summary>
    ''' Adds, under mnuSOpcion, one item for each row of the given system whose PadreId equals
    ''' IdPadre, then recurses with that row's MenuId as the new parent. Rows with MenuId equal to
    ''' PadreId are roots and are excluded, so a root is never added below itself.
    ''' </summary>
    Private Sub AddMenuItem(ByRef mnuSOpcion As ToolStripMenuItem, ByVal dtMenuItems As DataTable, ByVal Sistema As String, ByVal IdPadre As String)
        Dim menuItem As ToolStripMenuItem
        Dim Row As DataRow
        For Each Row In dtMenuItems.Rows
            If Row.Item("PadreId").ToString.Equals(IdPadre) And Row.Item("SIST_ID_SISTEMA").ToString.Equals(Sistema) And Not Row.Item("MenuId").Equals(Row.Item("PadreId")) Then
                menuItem = New ToolStripMenuItem(Row.Item("Descripcion").ToString)
                menuItem.Name = Row.Item("URL").ToString
                ' An empty URL marks a folder-like entry that only groups children; clicking it
                ' does nothing, because the click handlers exit on an empty URL.
                If Row.Item("URL") = "" Then
                    menuItem.Image = Image.FromFile(IO.Path.Combine(grl_DirSist, "images", "carpeta_16x16-32.gif"))
                Else
                    menuItem.Image = Image.FromFile(IO.Path.Combine(grl_DirSist, "images", "form_16x16-32.gif"))
                End If
                ' Tag fields by position: 0 system id, 1 URL (form name), 2 MenuID, 3 to 10
                ' Grabar, Eliminar, Buscar, Imprimir, Cancelar, Otro01, Otro02, Otro03, and 11
                ' opmo_Modulo. The click handlers read these exact indices.
                menuItem.Tag = Row.Item("SIST_ID_SISTEMA").ToString & "|" & Row.Item("URL").ToString & "|" & _
                    Row.Item("MenuID") & "|" & Row.Item("Grabar") & "|" & Row.Item("Eliminar") & "|" & Row.Item("Buscar") & "|" & _
                    Row.Item("Imprimir") & "|" & Row.Item("Cancelar") & "|" & Row.Item("Otro01") & "|" & Row.Item("Otro02") & "|" & Row.Item("Otro03") & "|" & Row.Item("opmo_Modulo")
                mnuSOpcion.DropDownItems.Add(menuItem)
                AddHandler menuItem.Click, AddressOf lvTracksContextMenu_Click
                AddMenuItem(menuItem, dtMenuItems, Sistema, Row.Item("MenuId"))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds both menus for the system at cboSistemas.SelectedIndex. The top strip gets one item
    ''' for each root row (MenuId = PadreId) with submenus from AddMenuItem. The side tree gets a
    ''' root node named after the system, with its Nivel 1 rows as children and deeper rows added by
    ''' Crear_Hijos.
    ''' </summary>
    Public Sub Llenar_Arbol()
        m_admin.Items.Clear()
        Dim arbol As TreeNode
        Dim Nivel As String = ""
        Dim Padre As Integer = 0
        For Each row As DataRow In dsSistemas.Tables.Item(1).Rows
            If (grdSistema.Item(2, cboSistemas.SelectedIndex).Value = row("SIST_ID_SISTEMA") And row("MenuId").Equals(row("PadreId"))) Then
                mnuOpcion = New ToolStripMenuItem(row("Descripcion").ToString)
                mnuOpcion.Tag = row("SIST_ID_SISTEMA").ToString & "|" & row("URL").ToString & "|" & _
                row("MenuID") & "|" & row("Grabar") & "|" & row("Eliminar") & "|" & row("Buscar") & "|" & _
                row("Imprimir") & "|" & row("Cancelar") & "|" & row("Otro01") & "|" & row("Otro02") & "|" & row("Otro03") & "|" & row("opmo_Modulo")
                mnuOpcion.Name = row("URL").ToString
                'Menu Superior
                m_admin.Items.Add(mnuOpcion)
                ' PadreId equals MenuId for a root row, so this passes the root's own id as the
                ' parent of its submenu items.
                AddMenuItem(mnuOpcion, dsSistemas.Tables.Item(1), row("SIST_ID_SISTEMA"), row("PadreId"))
                AddHandler mnuOpcion.Click, AddressOf mnuOpcion_Click
            End If
        Next
        menuLateral.Nodes.Clear()
        menuLateral.ImageList = ImageList1
        Dim PadreArbol As New TreeNode
        PadreArbol.Text = (grdSistema.Item(1, cboSistemas.SelectedIndex).Value)
        ' This Tag has no "|", so menuLateral_NodeMouseClick1 sees one field and ignores clicks on
        ' the root node.
        PadreArbol.Tag = "0000000000"
        For Each row As DataRow In dsSistemas.Tables.Item(1).Rows
            If (grdSistema.Item(2, cboSistemas.SelectedIndex).Value = row("SIST_ID_SISTEMA") And row("Nivel") = 1) Then
                arbol = New TreeNode
                arbol.Text = row("Descripcion")
                arbol.Tag = row("SIST_ID_SISTEMA").ToString & "|" & row("URL").ToString & "|" & _
                row("MenuID") & "|" & row("Grabar") & "|" & row("Eliminar") & "|" & row("Buscar") & "|" & _
                 row("Imprimir") & "|" & row("Cancelar") & "|" & row("Otro01") & "|" & row("Otro02") & "|" & row("Otro03") & "|" & row("opmo_Modulo")
                If row("URL") = "" Then
                    arbol.ImageIndex = 0
                Else
                    arbol.ImageIndex = 1
                    arbol.SelectedImageIndex = 2
                End If
                Crear_Hijos(arbol, dsSistemas.Tables.Item(1), row("MenuID"))
                PadreArbol.Nodes.Add(arbol)
            End If
        Next
        PadreArbol.Expand()
        menuLateral.Nodes.Add(PadreArbol)
    End Sub
    ''' <summary>
    ''' Recursive tree counterpart of AddMenuItem. It applies the same parent, system and non-root
    ''' test, but takes the system from the grid row at cboSistemas.SelectedIndex and expands each
    ''' parent after adding its children.
    ''' </summary>
    Public Sub Crear_Hijos(ByRef Padre As TreeNode, ByVal dtMenuitem As DataTable, ByVal idPadre As String)
        Dim arbol As TreeNode
        Dim Row As DataRow
        For Each Row In dtMenuitem.Rows
            If Row.Item("PadreId").ToString.Equals(idPadre) And Row.Item("SIST_ID_SISTEMA").ToString.Equals(grdSistema.Item(2, cboSistemas.SelectedIndex).Value) And Not Row.Item("MenuId").Equals(Row.Item("PadreId")) Then
                arbol = New TreeNode
                arbol.Text = Row.Item("Descripcion")
                arbol.Tag = Row.Item("SIST_ID_SISTEMA").ToString & "|" & Row.Item("URL").ToString & "|" & _
                    Row.Item("MenuID") & "|" & Row.Item("Grabar") & "|" & Row.Item("Eliminar") & "|" & Row.Item("Buscar") & "|" & _
                    Row.Item("Imprimir") & "|" & Row.Item("Cancelar") & "|" & Row.Item("Otro01") & "|" & Row.Item("Otro02") & "|" & Row.Item("Otro03") & "|" & Row.Item("opmo_Modulo")

                If Row.Item("URL") = "" Then
                    arbol.ImageIndex = 0
                Else
                    arbol.ImageIndex = 1
                    arbol.SelectedImageIndex = 2
                End If
                Crear_Hijos(arbol, dsSistemas.Tables.Item(1), Row.Item("MenuID"))
                Padre.Nodes.Add(arbol)
            End If
        Next
        Padre.Expand()

    End Sub
    ''' <summary>
    ''' Stores the current company and branch, both as globals and under the SELECTION registry key,
    ''' before opening the form. It then creates IDSistema.NameForm as an MDI child. Any failure,
    ''' such as a missing DLL or type, is shown in a message box.
    ''' </summary>
    Private Sub Cargar_Formulario(ByVal IDSistema As String, ByVal NameForm As String, ByVal idOpcion As String)

        Try

            sel_Empresa = cboEmpresa.SelectedValue
            sel_EmpresaNombre = cboEmpresa.Text
            sel_Sucursal = cboSucursal.SelectedValue
            sel_SucursalNombre = cboSucursal.Text
            SaveSetting("SelvaTec", "SELECTION", "IdEmpresa", sel_Empresa)
            SaveSetting("SelvaTec", "SELECTION", "IdSucursal", sel_Sucursal)
            SaveSetting("SelvaTec", "SELECTION", "Sucursal", sel_SucursalNombre)
            Dim AssemblyLoc = System.Reflection.Assembly.GetExecutingAssembly.Location

            ' If the executing assembly's ProductName equals the system id, the form type is
            ' resolved inside this assembly; otherwise it is loaded from IDSistema & ".dll" in
            ' grl_DirSist.
            If FileVersionInfo.GetVersionInfo(AssemblyLoc).ProductName = IDSistema Then
                Dim Formulario As New Form
                ' Type.GetType takes the full name "<IDSistema>.<NameForm>", so the module value
                ' must match the root namespace that holds the form.
                Formulario = Activator.CreateInstance(System.Type.GetType(IDSistema & "." & NameForm))
                Formulario.MdiParent = Me
                Formulario.StartPosition = FormStartPosition.CenterScreen
                Formulario.Show()
            Else
                Dim DLLsistema As String = IO.Path.Combine(grl_DirSist, IDSistema & ".dll")
                Dim redLib As System.Reflection.Assembly
                Dim Formulario As Form
                redLib = System.Reflection.Assembly.LoadFile(DLLsistema)
                Formulario = New Form
                Formulario = Activator.CreateInstance(redLib.GetType(IDSistema & "." & NameForm))
                Formulario.MdiParent = Me
                Formulario.StartPosition = FormStartPosition.CenterScreen
                Formulario.Show()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Click handler for submenu items. It writes flags 3 to 10 of the Tag to the registry, with
    ''' application name = module (field 11) and section = form name (field 1), then opens that
    ''' form. The opened form can read its permission flags with GetSetting from the same keys.
    ''' </summary>
    Public Sub lvTracksContextMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If sender.Tag.ToString.Split("|")(1).ToString = "" Then Exit Sub

        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Grabar", sender.Tag.ToString.Split("|")(3))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Eliminar", sender.Tag.ToString.Split("|")(4))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Buscar", sender.Tag.ToString.Split("|")(5))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Imprimir", sender.Tag.ToString.Split("|")(6))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Cancelar", sender.Tag.ToString.Split("|")(7))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Otro01", sender.Tag.ToString.Split("|")(8))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Otro02", sender.Tag.ToString.Split("|")(9))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Otro03", sender.Tag.ToString.Split("|")(10))
        Cargar_Formulario(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), sender.Tag.ToString.Split("|")(2))
    End Sub

    ''' <summary>
    ''' Same steps as lvTracksContextMenu_Click, for top-level m_admin items; for a root row with a
    ''' non-empty URL, it opens the form directly.
    ''' </summary>
    Private Sub mnuOpcion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If sender.Tag.ToString.Split("|")(1).ToString = "" Then Exit Sub

        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Grabar", sender.Tag.ToString.Split("|")(3))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Eliminar", sender.Tag.ToString.Split("|")(4))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Buscar", sender.Tag.ToString.Split("|")(5))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Imprimir", sender.Tag.ToString.Split("|")(6))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Cancelar", sender.Tag.ToString.Split("|")(7))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Otro01", sender.Tag.ToString.Split("|")(8))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Otro02", sender.Tag.ToString.Split("|")(9))
        SaveSetting(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), "Otro03", sender.Tag.ToString.Split("|")(10))
        Cargar_Formulario(sender.Tag.ToString.Split("|")(11), sender.Tag.ToString.Split("|")(1), sender.Tag.ToString.Split("|")(2))
    End Sub

    ''' <summary>
    ''' A grid click moves the combo to the clicked row, then rebuilds the menus for it.
    ''' </summary>
    Private Sub grdSistema_CellClick1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSistema.CellClick
        cboSistemas.SelectedIndex = grdSistema.CurrentRow.Index
        Llenar_Arbol()
    End Sub

    ''' <summary>
    ''' Tree counterpart of the menu click handlers. Nodes whose Tag has no "|" (the system root) or
    ''' an empty URL (grouping nodes) do nothing.
    ''' </summary>
    Private Sub menuLateral_NodeMouseClick1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles menuLateral.NodeMouseClick
        If e.Node.Tag.Split("|").length > 1 Then
            If e.Node.Tag.Split("|")(1).ToString = "" Then Exit Sub
            SaveSetting(e.Node.Tag.ToString.Split("|")(11), e.Node.Tag.ToString.Split("|")(1), "Grabar", e.Node.Tag.ToString.Split("|")(3))
            SaveSetting(e.Node.Tag.ToString.Split("|")(11), e.Node.Tag.ToString.Split("|")(1), "Eliminar", e.Node.Tag.ToString.Split("|")(4))
            SaveSetting(e.Node.Tag.ToString.Split("|")(11), e.Node.Tag.ToString.Split("|")(1), "Buscar", e.Node.Tag.ToString.Split("|")(5))
            SaveSetting(e.Node.Tag.ToString.Split("|")(11), e.Node.Tag.ToString.Split("|")(1), "Imprimir", e.Node.Tag.ToString.Split("|")(6))
            SaveSetting(e.Node.Tag.ToString.Split("|")(11), e.Node.Tag.ToString.Split("|")(1), "Cancelar", e.Node.Tag.ToString.Split("|")(7))
            SaveSetting(e.Node.Tag.ToString.Split("|")(11), e.Node.Tag.ToString.Split("|")(1), "Otro01", e.Node.Tag.ToString.Split("|")(8))
            SaveSetting(e.Node.Tag.ToString.Split("|")(11), e.Node.Tag.ToString.Split("|")(1), "Otro02", e.Node.Tag.ToString.Split("|")(9))
            SaveSetting(e.Node.Tag.ToString.Split("|")(11), e.Node.Tag.ToString.Split("|")(1), "Otro03", e.Node.Tag.ToString.Split("|")(10))
            Cargar_Formulario(e.Node.Tag.ToString.Split("|")(11), e.Node.Tag.ToString.Split("|")(1), e.Node.Tag.ToString.Split("|")(2))
        End If
    End Sub

    ''' <summary>
    ''' Fills the company and branch combos from BuscarEmpresaSucursal. Table 0 holds companies and
    ''' table 1 branches, linked by EMPR_ID_EMPRESA; table 2 must have at least one row, because its
    ''' first row picks the initial company.
    ''' </summary>
    Public Sub Llenar_Combos_EmpresaSucursal()
        dsEmpSuc = Nothing
        dsEmpSuc = New DataSet
        ' dsEmpSuc was just replaced by a new DataSet, so it has no relations at this point.
        If dsEmpSuc.Relations.Count > 0 Then dsEmpSuc.Relations.Remove("Empresas_Sucursales")

        cboEmpresa.DataSource = Nothing
        cboSucursal.DataSource = Nothing


        Dim bsP As BindingSource
        Dim bsH As BindingSource
        Dim ColRelacionPadre As DataColumn
        Dim ColRelacionHija As DataColumn

        _clsUsuario.strConexion = str_Conexion
        _clsUsuario.BuscarEmpresaSucursal(grl_IdUsuario, dsEmpSuc)

        dsEmpSuc.Tables(0).TableName = "Empresas"
        dsEmpSuc.Tables(1).TableName = "Sucursales"


        ColRelacionPadre = dsEmpSuc.Tables("Empresas").Columns("EMPR_ID_EMPRESA")
        ColRelacionHija = dsEmpSuc.Tables("Sucursales").Columns("EMPR_ID_EMPRESA")

        If dsEmpSuc.Relations.Count = 0 Then dsEmpSuc.Relations.Add("Empresas_Sucursales", ColRelacionPadre, ColRelacionHija)

        bsP = New BindingSource(dsEmpSuc, "Empresas")
        ' Binding the branch combo to the relation through the company BindingSource makes it list
        ' only the branches of the selected company, and it refreshes as the company changes.
        bsH = New BindingSource(bsP, "Empresas_Sucursales")

        cboEmpresa.DataSource = bsP
        cboEmpresa.ValueMember = "EMPR_ID_EMPRESA"
        cboEmpresa.DisplayMember = "EMPR_RAZON_SOCIAL"
        cboSucursal.DataSource = bsH
        cboSucursal.ValueMember = "SUCU_ID_SUCURSAL"
        cboSucursal.DisplayMember = "SUCU_DESCRIPCION"
        cboEmpresa.SelectedValue = dsEmpSuc.Tables(2).Rows(0).Item("EMPR_ID_EMPRESA")
        'Empresa
        Dim ImgPath As String = ""
        Dim Cadena As String = ""
        ' Indexes table 0 by the combo's position, which relies on the combo listing companies in
        ' table order.
        If dsEmpSuc.Tables.Item(0).Rows(cboEmpresa.SelectedIndex).Item("EMPR_Logo") <> "" Then
            Cadena = dsEmpSuc.Tables.Item(0).Rows(cboEmpresa.SelectedIndex).Item("EMPR_Logo")
            ImgPath = grl_DirImagenes & Cadena
        End If
        'Fin Empresa
    End Sub


    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Changing company refilters the systems grid. That in turn resets cboSistemas, which rebuilds
    ''' the menus for the new company's first current row.
    ''' </summary>
    Private Sub cboEmpresa_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles cboEmpresa.SelectionChangeCommitted
        Llenar_Grilla_Sistema()
        Dim ImgPath As String = ""
        Dim Cadena As String = ""
        If dsEmpSuc.Tables.Item(0).Rows(cboEmpresa.SelectedIndex).Item("EMPR_Logo") <> "" Then
            Cadena = dsEmpSuc.Tables.Item(0).Rows(cboEmpresa.SelectedIndex).Item("EMPR_Logo")
            ImgPath = grl_DirImagenes & Cadena
        End If

        'Fin Empresa
    End Sub

    ''' <summary>
    ''' Hides the side panel, stores MenuLateral "0" so it stays hidden next time, and stretches the
    ''' MDI background image if that file exists.
    ''' </summary>
    Private Sub cmdCloseLeft_Click(sender As System.Object, e As System.EventArgs) Handles cmdCloseLeft.Click
        PanelLeft.Hide()
        Splitter2.Width = 0
        cboSistemas.Visible = True
        SaveSetting("SelvaTec", "GRALES", "MenuLateral", "0")
        If System.IO.File.Exists(grl_ImagenFondoMDI) Then
            Me.BackgroundImage = System.Drawing.Image.FromFile(grl_ImagenFondoMDI)
            Me.BackgroundImageLayout = ImageLayout.Stretch
        End If
    End Sub

    ''' <summary>
    ''' Tiles the open child forms, then closes each one.
    ''' </summary>
    Private Sub CerrarFormularios_Click(sender As System.Object, e As System.EventArgs) Handles CerrarFormularios.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
        Dim childForm As Form
        For Each childForm In Me.MdiChildren
            childForm.Close()
        Next
    End Sub

    Private Sub Calculadora_Click(sender As System.Object, e As System.EventArgs) Handles Calculadora.Click
        Dim myprocess As New Process()
        myprocess.StartInfo.FileName = "calc.exe"
        myprocess.StartInfo.Arguments = ""
        myprocess.Start()
    End Sub

    ''' <summary>
    ''' Goes through MenuPrincipal_FormClosing, so the exit prompt appears unless Cerrar is set.
    ''' </summary>
    Private Sub Salir_Click(sender As System.Object, e As System.EventArgs) Handles Salir.Click
        Close()
    End Sub

    Private Sub Recargar_Click(sender As System.Object, e As System.EventArgs) Handles Recargar.Click
        Cargar_Informacion()
    End Sub

    ''' <summary>
    ''' Keeps the grid selection in step with the combo and rebuilds the menus. Llenar_Arbol uses
    ''' the combo index as the grid row index.
    ''' </summary>
    Private Sub cboSistemas_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboSistemas.SelectedIndexChanged
        grdSistema.CurrentRow.Selected = False
        grdSistema.Rows(cboSistemas.SelectedIndex).Selected = True
        Llenar_Arbol()
    End Sub

    Private Sub CambioPWD_Click(sender As System.Object, e As System.EventArgs) Handles CambioPWD.Click
        Dim Frm As New CambiaPWD
        Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Changing branch only updates the stored selection; systems and menus are not reloaded.
    ''' </summary>
    Private Sub cboSucursal_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles cboSucursal.SelectionChangeCommitted
        sel_Sucursal = cboSucursal.SelectedValue
        sel_SucursalNombre = cboSucursal.Text
        SaveSetting("SelvaTec", "SELECTION", "IdSucursal", sel_Sucursal)
        SaveSetting("SelvaTec", "SELECTION", "Sucursal", sel_SucursalNombre)
    End Sub
End Class
