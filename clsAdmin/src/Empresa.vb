' Loads, validates, saves and deletes one company record through stored procedures over OleDb, and
' fills Windows Forms and web combo boxes with company or branch lists. Callers set strConexion
' and the company fields through properties, call a method, then read Existe and msgError, because
' failures caught inside a method are stored in msgError instead of being rethrown. Buscar copies
' the first result set into the fields and the second and third into the branch and system tables.
' Grabar and Grabar_Crea_BD validate the fields, serialize them into one XML document (with the
' grdSucursal and grdSistema rows when Origen is "WIN") and pass it to a procedure. The
' connection, dsDataset and the XML document are instance state reused between calls.
Imports System.Web
Imports System.Windows.Forms
Imports Conection

Public Class Empresa
    ''' <summary>
    ''' Key used by Buscar and Eliminar; in VB a Nothing string compares equal to "", so an unset ID
    ''' fails their checks just like an empty one.
    ''' </summary>
    Private _IDEmpresa As String = Nothing
    Private _IDLegal As String = Nothing
    Private _RazonSocial As String = Nothing
    Private _Direccion As String = Nothing
    Private _Giro As String = Nothing
    Private _Telefono1 As String = Nothing
    Private _Telefono2 As String = Nothing
    Private _Fax As String = Nothing
    Private _Pagina As String = Nothing
    Private _Mail As String = Nothing
    ''' <summary>
    ''' Nothing on a Date gives its default value (1 January 0001, midnight), not a null;
    ''' FechaCreacion returns it as text.
    ''' </summary>
    Private _FechaCreacion As Date = Nothing
    Private _Logo As String = Nothing
    Private _LogoWEB As String = ""
    Private _Vigente As Boolean = False
    Private _IDPais As String = Nothing
    ''' <summary>
    ''' Nothing on an Integer is 0, and Validar_Datos treats 0 in IDCiudad, Region, Provincia and
    ''' Comuna as "not entered".
    ''' </summary>
    Private _IDCiudad As Integer = Nothing
    Private _Region As Integer = Nothing
    Private _Provincia As Integer = Nothing
    Private _Comuna As Integer = Nothing
    ''' <summary>
    ''' Read by Armar_XML_Grabacion only when _Origen is "WIN"; in that mode both grids must be
    ''' assigned before Grabar, otherwise the loop raises a null reference that Grabar reports
    ''' through msgError.
    ''' </summary>
    Private _grdSucursal As DataGridView
    Private _grdSistema As DataGridView
    Private _BOrden As String = "A"                         'Forma en la cual queremos ordenar una columna
    Private _BForma As String = "A"                         'Forma Ascendente(A)/Descendente(D)
    Private _BBuscarTXT As String = ""                 'Buscar por coincidencia de textos
    ''' <summary>
    ''' Set True only when Buscar or BuscarMasivo get rows back; Buscar's not-found branch sets it
    ''' False, while an exception leaves the previous value in place.
    ''' </summary>
    Private _Existe As Boolean = False
    Private _Error As String = Nothing
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' "WIN" makes Armar_XML_Grabacion add branch and system rows from the grids; any other value
    ''' sends only the company node.
    ''' </summary>
    Private _Origen As String = "WIN"
    ''' <summary>
    ''' Overwritten by every method that opens a connection, and used to close it afterwards.
    ''' </summary>
    Private _Conn As System.Data.OleDb.OleDbConnection = Nothing
    ''' <summary>
    ''' Schema is built in New; Buscar adds one row per branch returned by the second result set.
    ''' </summary>
    Private _dtSucursales As New DataTable
    Private _dtSistema As New DataTable
    ''' <summary>
    ''' Public result holder: Buscar, BuscarMasivo and the first two Llenar_cboWeb overloads fill
    ''' it, and callers such as Llenar_cboEmpresa read Tables(0) after BuscarMasivo returns.
    ''' </summary>
    Public dsDataset As New DataSet
    ''' <summary>
    ''' Reused on every save; LoadXml in Grabar and Grabar_Crea_BD replaces any earlier content
    ''' before new nodes are appended.
    ''' </summary>
    Private _docxml As New Xml.XmlDocument


    ''' <summary>
    ''' Defines the column schemas once; Buscar writes rows by these column names, so they must
    ''' exist before any search.
    ''' </summary>
    Sub New()
        _dtSucursales.Columns.Add("IDSucursal", GetType(Integer))
        _dtSucursales.Columns.Add("IDLegal", GetType(String))
        _dtSucursales.Columns.Add("Vigencia", GetType(String))
        _dtSucursales.Columns.Add("Descripcion", GetType(String))
        _dtSucursales.Columns.Add("Direccion", GetType(String))
        _dtSucursales.Columns.Add("IDPais", GetType(String))
        _dtSucursales.Columns.Add("Pais", GetType(String))
        _dtSucursales.Columns.Add("IDCiudad", GetType(String))
        _dtSucursales.Columns.Add("Ciudad", GetType(String))
        _dtSucursales.Columns.Add("IDRegion", GetType(String))
        _dtSucursales.Columns.Add("Region", GetType(String))
        _dtSucursales.Columns.Add("IDProvincia", GetType(String))
        _dtSucursales.Columns.Add("Provincia", GetType(String))
        _dtSucursales.Columns.Add("IDComuna", GetType(String))
        _dtSucursales.Columns.Add("Comuna", GetType(String))
        _dtSucursales.Columns.Add("Telefono_1", GetType(String))
        _dtSucursales.Columns.Add("Telefono_2", GetType(String))
        _dtSucursales.Columns.Add("Fax", GetType(String))

        ' Column order here is the same as the cell indexes 0 to 14 that Armar_XML_Grabacion reads
        ' from grdSistema.
        _dtSistema.Columns.Add("IDSistema", GetType(String))
        _dtSistema.Columns.Add("Standard", GetType(String))
        _dtSistema.Columns.Add("Descripcion", GetType(String))
        _dtSistema.Columns.Add("Version", GetType(String))
        _dtSistema.Columns.Add("FCreacion", GetType(String))
        _dtSistema.Columns.Add("UltVersion", GetType(String))
        _dtSistema.Columns.Add("UltAct", GetType(String))
        _dtSistema.Columns.Add("ServProd", GetType(String))
        _dtSistema.Columns.Add("BDProd", GetType(String))
        _dtSistema.Columns.Add("UsuarioProd", GetType(String))
        _dtSistema.Columns.Add("PassProd", GetType(String))
        _dtSistema.Columns.Add("ServPrue", GetType(String))
        _dtSistema.Columns.Add("BDPrue", GetType(String))
        _dtSistema.Columns.Add("UsuarioPrue", GetType(String))
        _dtSistema.Columns.Add("PassPrue", GetType(String))
    End Sub


    ''' <summary>
    ''' The setter replaces the table outright; a replacement needs the same column names, because
    ''' Buscar and Inicializar_Tabla_Items act on whatever table is assigned.
    ''' </summary>
    Property TableSucursales() As DataTable
        Get
            Return _dtSucursales
        End Get
        Set(ByVal value As DataTable)
            _dtSucursales = value
        End Set
    End Property

    Property TableSistema() As DataTable
        Get
            Return _dtSistema
        End Get
        Set(ByVal value As DataTable)
            _dtSistema = value
        End Set
    End Property

    ''' <summary>
    ''' Removes rows but keeps the columns; Buscar calls it before filling so repeated searches do
    ''' not pile up rows.
    ''' </summary>
    Sub Inicializar_Tabla_Items()
        _dtSucursales.Rows.Clear()
        _dtSistema.Rows.Clear()
    End Sub


    Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal value As String)
            _strConexion = value
        End Set
    End Property
    Property Origen() As String
        Get
            Return _Origen
        End Get
        Set(ByVal value As String)
            _Origen = value
        End Set
    End Property


    ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property


    ''' <summary>
    ''' An empty string means the last call succeeded; Validar_Datos messages are separated by CrLf,
    ''' while save and delete failures contain "&lt;BR&gt;" for HTML display.
    ''' </summary>
    ReadOnly Property msgError() As String
        Get
            Return _Error
        End Get
    End Property

    Property IDEmpresa() As String
        Get
            Return _IDEmpresa
        End Get
        Set(ByVal value As String)
            _IDEmpresa = value
        End Set
    End Property

    Property IDLegal() As String
        Get
            Return _IDLegal
        End Get
        Set(ByVal value As String)
            _IDLegal = value
        End Set
    End Property


    Property RazonSocial() As String
        Get
            Return _RazonSocial
        End Get
        Set(ByVal value As String)
            _RazonSocial = value
        End Set
    End Property


    Property Direccion() As String
        Get
            Return _Direccion
        End Get
        Set(ByVal value As String)
            _Direccion = value
        End Set
    End Property

    Property Giro() As String
        Get
            Return _Giro
        End Get
        Set(ByVal value As String)
            _Giro = value
        End Set
    End Property


    Property Telefono1() As String
        Get
            Return _Telefono1
        End Get
        Set(ByVal value As String)
            _Telefono1 = value
        End Set
    End Property

    Property Telefono2() As String
        Get
            Return _Telefono2
        End Get
        Set(ByVal value As String)
            _Telefono2 = value
        End Set
    End Property

    Property Fax() As String
        Get
            Return _Fax
        End Get
        Set(ByVal value As String)
            _Fax = value
        End Set
    End Property

    Property Pagina() As String
        Get
            Return _Pagina
        End Get
        Set(ByVal value As String)
            _Pagina = value
        End Set
    End Property

    Property Mail() As String
        Get
            Return _Mail
        End Get
        Set(ByVal value As String)
            _Mail = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a String from a Date field through implicit conversion, so the text follows the
    ''' current culture's date format.
    ''' </summary>
    ReadOnly Property FechaCreacion() As String
        Get
            Return _FechaCreacion
        End Get
    End Property

    Property Logo() As String
        Get
            Return _Logo
        End Get
        Set(ByVal value As String)
            _Logo = value
        End Set
    End Property

    Property LogoWEB() As String
        Get
            Return _LogoWEB
        End Get
        Set(ByVal value As String)
            _LogoWEB = value
        End Set
    End Property


    Property Vigente() As Boolean
        Get
            Return _Vigente
        End Get
        Set(ByVal value As Boolean)
            _Vigente = value
        End Set
    End Property

    Property IDPais() As String
        Get
            Return _IDPais
        End Get
        Set(ByVal value As String)
            _IDPais = value
        End Set
    End Property


    Property IDCiudad() As Integer
        Get
            Return _IDCiudad
        End Get
        Set(ByVal value As Integer)
            _IDCiudad = value
        End Set
    End Property


    Property Region() As Integer
        Get
            Return _Region
        End Get
        Set(ByVal value As Integer)
            _Region = value
        End Set
    End Property


    Property Provincia() As Integer
        Get
            Return _Provincia
        End Get
        Set(ByVal value As Integer)
            _Provincia = value
        End Set
    End Property

    Property Comuna() As Integer
        Get
            Return _Comuna
        End Get
        Set(ByVal value As Integer)
            _Comuna = value
        End Set
    End Property

    Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal value As String)
            _BOrden = value
        End Set
    End Property

    Property Forma() As String
        Get
            Return _BForma
        End Get
        Set(ByVal value As String)
            _BForma = value
        End Set
    End Property

    Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal value As String)
            _BBuscarTXT = value
        End Set
    End Property


    Property grdSucursal() As DataGridView
        Get
            Return _grdSucursal
        End Get
        Set(ByVal value As DataGridView)
            _grdSucursal = value
        End Set
    End Property

    Property grdSistema() As DataGridView
        Get
            Return _grdSistema
        End Get
        Set(ByVal value As DataGridView)
            _grdSistema = value
        End Set
    End Property

    ''' <summary>
    ''' Loads one company by _IDEmpresa into the fields and both item tables; success is Existe True
    ''' with msgError "".
    ''' </summary>
    Public Sub Buscar()
        Dim drNv As DataRow, drSucu As DataRow, drSist As DataRow
        _Error = ""
        ' An empty ID stops before any connection is opened.
        If _IDEmpresa = "" Then
            _Error = "Debe ingresar el código de la Empresa (ID)."
            Exit Sub
        End If
        Try
            Dim Con As New Conexion
            Dim da As System.Data.OleDb.OleDbDataAdapter
            Con.Str_Conexion = _strConexion
            _Conn = Con.AbrirConexion
            ' Replace doubles apostrophes so the value stays inside the quoted literal, e.g.
            ' O'Hara is sent as 'O''Hara'.
            da = New System.Data.OleDb.OleDbDataAdapter("admi_Buscar_Empresa  " & _
                                                        "@IdEmpresa='" & Replace(_IDEmpresa, "'", "''") & "'", _Conn)
            ' Both the dataset and the item tables are emptied first, so a search never mixes with
            ' rows from an earlier one.
            dsDataset.Clear()
            Inicializar_Tabla_Items()
            ' The procedure is expected to return three result sets: 0 the company, 1 its
            ' branches, 2 its systems; tables 1 and 2 are read only when table 0 has a row.
            da.Fill(dsDataset)
            If dsDataset.Tables(0).Rows.Count > 0 Then
                ' Only the first company row is used; a NULL in any column below fails the
                ' conversion to the field's type, jumps to Catch and leaves the fields assigned so
                ' far already overwritten.
                _IDEmpresa = dsDataset.Tables(0).Rows(0).Item("EMPR_ID_EMPRESA")
                _IDLegal = dsDataset.Tables(0).Rows(0).Item("EMPR_ID_LEGAL_EMPRESA")
                _RazonSocial = dsDataset.Tables(0).Rows(0).Item("EMPR_RAZON_SOCIAL")
                _Direccion = dsDataset.Tables(0).Rows(0).Item("EMPR_DIRECCION")
                _Giro = dsDataset.Tables(0).Rows(0).Item("EMPR_GIRO")
                _Telefono1 = dsDataset.Tables(0).Rows(0).Item("EMPR_TELEFONO1")
                _Telefono2 = dsDataset.Tables(0).Rows(0).Item("EMPR_TELEFONO2")
                _Fax = dsDataset.Tables(0).Rows(0).Item("EMPR_FAX")
                _Pagina = dsDataset.Tables(0).Rows(0).Item("EMPR_PAGINA_WEB")
                _Mail = dsDataset.Tables(0).Rows(0).Item("EMPR_MAIL_GRAL")
                _FechaCreacion = dsDataset.Tables(0).Rows(0).Item("EMPR_FECHA_CREACION")
                _Logo = dsDataset.Tables(0).Rows(0).Item("EMPR_LOGO")
                _LogoWEB = dsDataset.Tables(0).Rows(0).Item("EMPR_LOGO_WEB")
                ' Only the stored code "V" counts as active; any other value gives False.
                _Vigente = IIf(dsDataset.Tables(0).Rows(0).Item("EMPR_VIGENCIA") = "V", True, False)
                _IDPais = dsDataset.Tables(0).Rows(0).Item("PAIS_ID_PAIS")
                _IDCiudad = dsDataset.Tables(0).Rows(0).Item("CIUD_ID_CIUDAD")
                _Region = dsDataset.Tables(0).Rows(0).Item("REGI_ID_REGION")
                _Provincia = dsDataset.Tables(0).Rows(0).Item("PROV_ID_PROVINCIA")
                _Comuna = dsDataset.Tables(0).Rows(0).Item("COMU_ID_COMUNA")

                'Agrego las sucursales
                For Each drSucu In dsDataset.Tables(1).Rows
                    ' Each branch result row is copied into a new _dtSucursales row, with
                    ' descriptions next to their IDs.
                    drNv = _dtSucursales.NewRow
                    drNv("IDSucursal") = drSucu("SUCU_ID_SUCURSAL")
                    drNv("IDLegal") = drSucu("SUCU_ID_LEGAL")
                    ' Branch status is re-encoded: "V" becomes "S", anything else "N".
                    drNv("Vigencia") = IIf(drSucu("SUCU_VIGENCIA") = "V", "S", "N")
                    drNv("Descripcion") = drSucu("SUCU_DESCRIPCION")
                    drNv("Direccion") = drSucu("SUCU_DIRECCION")
                    drNv("IDPais") = drSucu("PAIS_ID_PAIS")
                    drNv("Pais") = drSucu("PAIS_DESCRIPCION")
                    drNv("IDCiudad") = drSucu("CIUD_ID_CIUDAD")
                    drNv("Ciudad") = drSucu("CIUD_DESCRIPCION")
                    drNv("IDRegion") = drSucu("REGI_ID_REGION")
                    drNv("Region") = drSucu("REGI_DESCRIPCION")
                    drNv("IDProvincia") = drSucu("PROV_ID_PROVINCIA")
                    drNv("Provincia") = drSucu("PROV_DESCRIPCION")
                    drNv("IDComuna") = drSucu("COMU_ID_COMUNA")
                    drNv("Comuna") = drSucu("COMU_DESCRIPCION")
                    drNv("Telefono_1") = drSucu("SUCU_TELEFONO1")
                    drNv("Telefono_2") = drSucu("SUCU_TELEFONO2")
                    drNv("Fax") = drSucu("SUCU_FAX")
                    _dtSucursales.Rows.Add(drNv)
                Next

                'Agrego los sistemas
                For Each drSist In dsDataset.Tables(2).Rows
                    ' Each system result row maps one to one onto the _dtSistema columns.
                    drNv = _dtSistema.NewRow
                    drNv("IDSistema") = drSist("SIST_ID_SISTEMA")
                    drNv("Standard") = drSist("SIEM_SISTEMA_STANDARD")
                    drNv("Descripcion") = drSist("SIEM_DESCRIPCION")
                    drNv("Version") = drSist("SIEM_VERSION")
                    ' The date columns land in String columns, so they are stored as text.
                    drNv("FCreacion") = drSist("SIEM_FECHA_CREACION")
                    drNv("UltVersion") = drSist("SIEM_FECHA_ULTIMA_VERSION")
                    drNv("UltAct") = drSist("SIEM_FECHA_ULTIMA_ACTUALIZACION")
                    drNv("ServProd") = drSist("SIEM_SERVIDOR_PRODUCCION")
                    drNv("BDProd") = drSist("SIEM_DATA_PRODUCCION")
                    drNv("UsuarioProd") = drSist("SIEM_DATA_PRODUCCION_USR")
                    drNv("PassProd") = drSist("SIEM_DATA_PRODUCCION_PWD")
                    drNv("ServPrue") = drSist("SIEM_SERVIDOR_DESARROLLO")
                    drNv("BDPrue") = drSist("SIEM_DATA_DESARROLLO")
                    drNv("UsuarioPrue") = drSist("SIEM_DATA_DESARROLLO_USR")
                    drNv("PassPrue") = drSist("SIEM_DATA_DESARROLLO_PWD")
                    _dtSistema.Rows.Add(drNv)
                Next

                _Existe = True
            Else
                ' Not found: the code entered is kept but uppercased ("abc" becomes "ABC") and
                ' every other field is blanked or set to 0.
                _IDEmpresa = _IDEmpresa.ToUpper
                _IDLegal = ""
                _RazonSocial = ""
                _Direccion = ""
                _Giro = ""
                _Telefono1 = ""
                _Telefono2 = ""
                _Fax = ""
                _Pagina = ""
                _Mail = ""
                _FechaCreacion = Nothing
                _Logo = ""
                _LogoWEB = ""
                _Vigente = False
                _IDPais = ""
                _IDCiudad = 0
                _Region = 0
                _Provincia = 0
                _Comuna = 0
                _Existe = False
            End If
            ' The connection is closed here only on success; the Catch below closes _Conn itself.
            Con.CerrarConexion(_Conn)
            da.Dispose()
            dsDataset.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            _Error = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Lists companies filtered and ordered by Orden, Forma and BuscarTXT; it neither clears
    ''' dsDataset nor resets msgError, so callers that need a fresh result clear dsDataset first.
    ''' </summary>
    Public Sub BuscarMasivo()
        Try
            Dim Con As New Conexion
            Dim da As System.Data.OleDb.OleDbDataAdapter
            Con.Str_Conexion = _strConexion
            _Conn = Con.AbrirConexion
            ' An empty @IdEmpresa asks the same procedure as Buscar for a list instead of one
            ' company.
            da = New System.Data.OleDb.OleDbDataAdapter("admi_Buscar_Empresa  " & _
                                                        "@IdEmpresa='', @Orden='" & _
                                                        Replace(_BOrden, "'", "''") & "', @Forma='" & _
                                                        Replace(_BForma, "'", "''") & "', @Buscar='" & _
                                                        Replace(_BBuscarTXT, "'", "''") & "'", _Conn)
            da.Fill(dsDataset)

            ' Existe here only says whether the list has any rows.
            If dsDataset.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If

            Con.CerrarConexion(_Conn)
            da.Dispose()
            dsDataset.Dispose()
        Catch ex As Exception
            If _Conn IsNot Nothing Then _Conn.Close()
            _Error = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Collects one line per missing required field and returns True only when none is missing;
    ''' e.g. with only IDEmpresa set, msgError gets eight lines, from identificación legal through
    ''' comuna.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""
        If _IDEmpresa = "" Then _Error += "- Debe ingresar el Código de la Empresa." & vbCrLf
        If _IDLegal = "" Then _Error += "- Debe ingresar la Identificación Legal de la Empresa." & vbCrLf
        If _RazonSocial = "" Then _Error += "- Debe ingresar la Razón Social de la Empresa." & vbCrLf
        If _Direccion = "" Then _Error += "- Debe ingresar la Dirección." & vbCrLf
        If _IDPais = "" Then _Error += "- Debe ingresar el País." & vbCrLf
        If _IDCiudad = 0 Then _Error += "- Debe ingresar la Ciudad." & vbCrLf
        If _Region = 0 Then _Error += "- Debe ingresar la Región." & vbCrLf
        If _Provincia = 0 Then _Error += "- Debe ingresar la Provincia." & vbCrLf
        If _Comuna = 0 Then _Error += "- Debe ingresar la Comuna." & vbCrLf
        If _Error = "" Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Saves the company through admi_Actualiza_Empresa; when validation fails nothing is sent and
    ''' msgError holds the list of missing fields.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() Then
            Dim Xml As String
            Try
                Dim Con As New Conexion
                Xml = ""
                'Arma Xml para la transacción
                Xml = "<?xml version='1.0'?>"
                Xml += "<ENVIOSQL></ENVIOSQL>"
                _docxml.LoadXml(Xml)

                Armar_XML_Grabacion()

                ' The whole XML text goes as one quoted argument, with apostrophes doubled so
                ' values such as names with an apostrophe do not end the literal.
                Con.Execute("admi_Actualiza_Empresa", "'" & Replace(_docxml.InnerXml, "'", "''") & "'", _strConexion)
                ' Conexion reports failure through getError; rethrowing routes it into the same
                ' message as other exceptions.
                If Not Con.getError = "" Then
                    Throw New Exception(Con.getError)
                End If
            Catch ex As Exception
                _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Identical to Grabar except that the XML goes to admi_Actualiza_Empresa_Facturacion.
    ''' </summary>
    Public Sub Grabar_Crea_BD()
        If Validar_Datos() Then
            Dim Xml As String
            Try
                Dim Con As New Conexion
                Xml = ""
                'Arma Xml para la transacción
                Xml = "<?xml version='1.0'?>"
                Xml += "<ENVIOSQL></ENVIOSQL>"
                _docxml.LoadXml(Xml)

                Armar_XML_Grabacion()

                Con.Execute("admi_Actualiza_Empresa_Facturacion", "'" & Replace(_docxml.InnerXml, "'", "''") & "'", _strConexion)
                If Not Con.getError = "" Then
                    Throw New Exception(Con.getError)
                End If
            Catch ex As Exception
                _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Appends one CLIENTE node with the company fields, and in "WIN" mode one SUCURSAL node per
    ''' grdSucursal row and one SISTEMA node per grdSistema row, all under the root of _docxml.
    ''' </summary>
    Private Sub Armar_XML_Grabacion()
        Dim nodo As Xml.XmlElement
        Dim Contador As Integer = 0

        nodo = _docxml.CreateElement("CLIENTE")
        nodo.Attributes.Append(Agregar_Atributo("IDEmpresa", _IDEmpresa))
        nodo.Attributes.Append(Agregar_Atributo("IDPais", _IDPais))
        ' Integer fields become text when passed to Agregar_Atributo, e.g. an IDCiudad of 13 is
        ' written as "13".
        nodo.Attributes.Append(Agregar_Atributo("IDCiudad", _IDCiudad))
        nodo.Attributes.Append(Agregar_Atributo("Region", _Region))
        nodo.Attributes.Append(Agregar_Atributo("Provincia", _Provincia))
        nodo.Attributes.Append(Agregar_Atributo("Comuna", _Comuna))
        nodo.Attributes.Append(Agregar_Atributo("IDLegal", _IDLegal))
        nodo.Attributes.Append(Agregar_Atributo("RazonSocial", _RazonSocial))
        nodo.Attributes.Append(Agregar_Atributo("Giro", _Giro))
        nodo.Attributes.Append(Agregar_Atributo("Direccion", _Direccion))
        nodo.Attributes.Append(Agregar_Atributo("Telefono1", _Telefono1))
        nodo.Attributes.Append(Agregar_Atributo("Telefono2", _Telefono2))
        nodo.Attributes.Append(Agregar_Atributo("Fax", _Fax))
        nodo.Attributes.Append(Agregar_Atributo("Pagina", _Pagina))
        nodo.Attributes.Append(Agregar_Atributo("Mail", _Mail))
        nodo.Attributes.Append(Agregar_Atributo("Logo", _Logo))
        nodo.Attributes.Append(Agregar_Atributo("LogoWEB", _LogoWEB))
        ' The active flag is written back as "V" or "N", the same codes Buscar reads.
        nodo.Attributes.Append(Agregar_Atributo("Vigente", IIf(_Vigente, "V", "N")))
        _docxml.DocumentElement.AppendChild(nodo)

        If _Origen = "WIN" Then
            'Agrego las Sucursales en XML
            For Each drSucu As DataGridViewRow In grdSucursal.Rows
                nodo = _docxml.CreateElement("SUCURSAL")
                ' Cell indexes follow the grid's column order, not _dtSucursales (where the phones
                ' are columns 15 to 17), so the grid must hold the IDs in cells 13 to 17 and the
                ' phones in 10 to 12.
                nodo.Attributes.Append(Agregar_Atributo("Id_Sucursal", drSucu.Cells(0).Value))
                nodo.Attributes.Append(Agregar_Atributo("Id_Region", drSucu.Cells(15).Value))
                nodo.Attributes.Append(Agregar_Atributo("Id_Provincia", drSucu.Cells(16).Value))
                nodo.Attributes.Append(Agregar_Atributo("Id_Comuna", drSucu.Cells(17).Value))
                nodo.Attributes.Append(Agregar_Atributo("Id_Pais", drSucu.Cells(13).Value))
                nodo.Attributes.Append(Agregar_Atributo("Id_Ciudad", drSucu.Cells(14).Value))
                nodo.Attributes.Append(Agregar_Atributo("Id_Legal", drSucu.Cells(1).Value))
                nodo.Attributes.Append(Agregar_Atributo("Descripcion", drSucu.Cells(3).Value))
                nodo.Attributes.Append(Agregar_Atributo("Direccion", drSucu.Cells(4).Value))
                nodo.Attributes.Append(Agregar_Atributo("Telefono1", drSucu.Cells(10).Value))
                nodo.Attributes.Append(Agregar_Atributo("Telefono2", drSucu.Cells(11).Value))
                nodo.Attributes.Append(Agregar_Atributo("Fax", drSucu.Cells(12).Value))
                ' Cell 2 is evaluated as a Boolean and sent as "V" or "N".
                nodo.Attributes.Append(Agregar_Atributo("Vigencia", IIf(drSucu.Cells(2).Value, "V", "N")))
                _docxml.DocumentElement.AppendChild(nodo)
            Next

            'Agrego los Sistemas en XML
            For Each drSist As DataGridViewRow In grdSistema.Rows
                nodo = _docxml.CreateElement("SISTEMA")
                ' Cells 0 to 14 are read in the same order as the _dtSistema columns.
                nodo.Attributes.Append(Agregar_Atributo("Id_Sistema", drSist.Cells(0).Value))
                ' Cell 1 is evaluated as a Boolean and sent as "S" or "N".
                nodo.Attributes.Append(Agregar_Atributo("Standard", IIf(drSist.Cells(1).Value, "S", "N")))
                nodo.Attributes.Append(Agregar_Atributo("Descripcion", drSist.Cells(2).Value))
                nodo.Attributes.Append(Agregar_Atributo("Version", drSist.Cells(3).Value))
                nodo.Attributes.Append(Agregar_Atributo("F_Creacion", drSist.Cells(4).Value))
                nodo.Attributes.Append(Agregar_Atributo("FUVersion", drSist.Cells(5).Value))
                nodo.Attributes.Append(Agregar_Atributo("FUActualizacion", drSist.Cells(6).Value))
                nodo.Attributes.Append(Agregar_Atributo("SVR_Produccion", drSist.Cells(7).Value))
                nodo.Attributes.Append(Agregar_Atributo("BD_Produccion", drSist.Cells(8).Value))
                nodo.Attributes.Append(Agregar_Atributo("USR_Produccion", drSist.Cells(9).Value))
                nodo.Attributes.Append(Agregar_Atributo("PWD_Produccion", drSist.Cells(10).Value))
                nodo.Attributes.Append(Agregar_Atributo("SVR_Prueba", drSist.Cells(11).Value))
                nodo.Attributes.Append(Agregar_Atributo("BD_Prueba", drSist.Cells(12).Value))
                nodo.Attributes.Append(Agregar_Atributo("USR_Prueba", drSist.Cells(13).Value))
                nodo.Attributes.Append(Agregar_Atributo("PWD_Prueba", drSist.Cells(14).Value))
                _docxml.DocumentElement.AppendChild(nodo)
            Next


        End If
    End Sub

    ''' <summary>
    ''' The attribute is created by _docxml because XmlDocument accepts only nodes created by the
    ''' same document when they are appended.
    ''' </summary>
    Private Function Agregar_Atributo(ByVal nombre As String, ByVal valor As String) As Xml.XmlAttribute
        Dim at As Xml.XmlAttribute
        at = _docxml.CreateAttribute(nombre)
        at.Value = valor
        Return at
    End Function

    ''' <summary>
    ''' Deletes the company identified by _IDEmpresa through admi_Elimina_Empresa; a missing ID or a
    ''' procedure error ends up in msgError.
    ''' </summary>
    Public Sub Eliminar()
        _Error = ""
        Try
            If _IDEmpresa = "" Then Throw New Exception("Debe ingresar código de la Empresa.")
            Dim Con As New Conexion
            ' Here the parameter is @Id_Empresa, not the @IdEmpresa used by the search procedures.
            Con.Execute("admi_Elimina_Empresa", "@Id_Empresa='" & Replace(_IDEmpresa, "'", "''") & "'", _strConexion)

            If Not Con.getError = "" Then
                Throw New Exception(Con.getError)
            End If
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Binds the companies available to a user to a web DropDownList, showing the company name and
    ''' using its ID as the value.
    ''' </summary>
    Public Sub Llenar_cboWeb(ByVal cbo As System.Web.UI.WebControls.DropDownList, ByVal Usuario As String, ByVal Vacio As Boolean)
        Dim Con As New Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter

        ' The connection and the adapter are created before the Try, so a failure here reaches the
        ' caller and no placeholder is added.
        Con.Str_Conexion = _strConexion
        _Conn = Con.AbrirConexion

        da = New System.Data.OleDb.OleDbDataAdapter("admi_Buscar_Empresa_Usuario @IdUsuario='" & Replace(Usuario, "'", "''") & "'", _Conn)
        Try
            ' Clearing first keeps results from an earlier call out of the bound table.
            dsDataset.Clear()
            da.Fill(dsDataset)
            cbo.DataSource = dsDataset.Tables(0)
            cbo.DataTextField = "EMPR_RAZON_SOCIAL"
            cbo.DataValueField = "EMPR_ID_EMPRESA"
            cbo.DataBind()
        Catch ex As Exception
            _Error = ex.Message
        Finally
            ' Runs in Finally, so the "-- vacio --" entry with value "" is added even when the
            ' fill failed.
            If Vacio Then
                cbo.Items.Insert(0, "-- vacio --")
                cbo.Items(0).Value = ""
            End If
            da.Dispose()
            dsDataset.Dispose()
            Con.CerrarConexion(_Conn)
        End Try
    End Sub

    Public Sub Llenar_cboWeb(ByVal cbo As System.Web.UI.WebControls.DropDownList, ByVal Usuario As String, ByVal Vacio As Boolean, ByVal Vigencia As String)
        Dim Con As New Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter

        Con.Str_Conexion = _strConexion
        _Conn = Con.AbrirConexion

        da = New System.Data.OleDb.OleDbDataAdapter("admi_Buscar_Empresa_Usuario @IdUsuario='" & _
                                                    Replace(Usuario, "'", "''") & "', @Vigencia='" & _
                                                    Replace(Vigencia, "'", "''") & "'", _Conn)
        Try
            dsDataset.Clear()
            da.Fill(dsDataset)
            cbo.DataSource = dsDataset.Tables(0)
            cbo.DataTextField = "EMPR_RAZON_SOCIAL"
            cbo.DataValueField = "EMPR_ID_EMPRESA"
            cbo.DataBind()
        Catch ex As Exception
            _Error = ex.Message
        Finally
            If Vacio Then
                cbo.Items.Insert(0, "-- vacio --")
                cbo.Items(0).Value = ""
            End If
            da.Dispose()
            dsDataset.Dispose()
            Con.CerrarConexion(_Conn)
        End Try
    End Sub


    ''' <summary>
    ''' Fills a WinForms ComboBox with every company, name shown and ID as value, through
    ''' BuscarMasivo.
    ''' </summary>
    Public Sub Llenar_cboEmpresaWForms(ByRef cbo As ComboBox)
        Try
            ' Resets the search fields so the list is complete and ascending; any Orden, Forma or
            ' BuscarTXT set earlier is overwritten.
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""

            ' DataSource is cleared first because WinForms does not allow Items.Clear while the
            ' combo is bound.
            cbo.DataSource = Nothing
            cbo.Items.Clear()

            ' Needed because BuscarMasivo does not clear dsDataset itself.
            dsDataset.Clear()
            Me.BuscarMasivo()
            ' With no rows the combo is left empty and unbound.
            If dsDataset.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = dsDataset.Tables(0)
                cbo.DisplayMember = "EMPR_RAZON_SOCIAL"
                cbo.ValueMember = "EMPR_ID_EMPRESA"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Fills a ComboBox with a company's branches using the caller's DataSet, so the bound data
    ''' lives in ds rather than dsDataset.
    ''' </summary>
    Public Sub Llenar_cboSucursalWForms(ByRef cbo As ComboBox, ByVal IDEmpresa As String, ByRef ds As DataSet)
        Try
            ' The search fields are reset, but the query below uses fixed literals for order,
            ' direction and text anyway.
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""

            cbo.DataSource = Nothing
            cbo.Items.Clear()

            ds.Clear()

            Dim Con As New Conexion
            Dim da As System.Data.OleDb.OleDbDataAdapter

            Con.Str_Conexion = _strConexion
            _Conn = Con.AbrirConexion
            da = New System.Data.OleDb.OleDbDataAdapter("admi_Buscar_Sucursal  " & _
                                                        "@IdEmpresa='" & Replace(IDEmpresa, "'", "''") & "', " & _
                                                        "@Orden='A', " & _
                                                        "@Forma='A', " & _
                                                        "@Buscar=''", _Conn)
            da.Fill(ds)
            ' The connection is closed right after the fill, before binding.
            Con.CerrarConexion(_Conn)
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "SUCU_DESCRIPCION"
                cbo.ValueMember = "SUCU_ID_SUCURSAL"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Web version of the company list; errors are swallowed by the empty Catch and Finally always
    ''' inserts "-- vacio --", here with value 0 (stored as "0") rather than the "" used by the
    ''' other web fillers.
    ''' </summary>
    Public Sub Llenar_cboEmpresa(ByRef cbo As System.Web.UI.WebControls.DropDownList)
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            Me.BuscarMasivo()
            cbo.DataSource = dsDataset.Tables(0)
            cbo.DataTextField = "EMPR_RAZON_SOCIAL"
            cbo.DataValueField = "EMPR_ID_EMPRESA"
            cbo.DataBind()
        Catch
        Finally
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items(0).Value = 0
        End Try
    End Sub

    ''' <summary>
    ''' Binds the companies for a user, status and system; it fills a local DataSet, so dsDataset is
    ''' left untouched.
    ''' </summary>
    Public Sub Llenar_cboWeb_CambioEmpresa(ByVal cbo As System.Web.UI.WebControls.DropDownList, ByVal Usuario As String, ByVal Sistema As String, ByVal Vacio As Boolean, ByVal Vigencia As String)
        Dim Con As New Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter
        Dim DTCbo As DataSet = New DataSet


        Con.Str_Conexion = _strConexion
        _Conn = Con.AbrirConexion

        ' The @IDSistema value is doubled for apostrophes like the other two parameters.
        da = New System.Data.OleDb.OleDbDataAdapter("admi_Buscar_Empresa_Usuario_Cbo " & _
        "@IdUsuario='" & Replace(Usuario, "'", "''") & "', " & _
        "@Vigencia='" & Replace(Vigencia, "'", "''") & "', " & _
        "@IDSistema='" & Replace(Sistema, "'", "''") & "'", _Conn)
        Try
            da.Fill(DTCbo)
            cbo.DataSource = DTCbo.Tables(0)
            cbo.DataTextField = "EMPR_RAZON_SOCIAL"
            cbo.DataValueField = "EMPR_ID_EMPRESA"
            cbo.DataBind()
        Catch ex As Exception
            _Error = ex.Message
        Finally
            ' As in Llenar_cboWeb, the placeholder is added in Finally, so it appears even when
            ' the fill failed.
            If Vacio Then
                cbo.Items.Insert(0, "-- vacio --")
                cbo.Items(0).Value = ""
            End If
            da.Dispose()
            DTCbo.Dispose()
            Con.CerrarConexion(_Conn)
        End Try
    End Sub

End Class
