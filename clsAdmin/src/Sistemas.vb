' Loads, validates, saves and deletes one system record (code, description, dates, version, server
' names, image) by running stored procedures over OleDb connections that Conection.Conexion opens
' from strConexion. Buscar copies the first returned row into the private fields; BuscarMasivo and
' the combo fillers return row sets instead. Saving takes three steps in order: Genera_XML builds
' a new _docxml, Agregar_Opcion_XML adds zero or more OPCION elements, and Grabar sends the XML
' text. Failures are caught and stored for msgError rather than thrown, so callers read msgError
' after each call, and read Existe after Buscar or BuscarMasivo.
Imports System.Xml
Imports System.Data.OleDb

Public Class Sistemas
    ''' <summary>
    ''' Every query method fills this same DataSet. Buscar and BuscarMasivo clear it first; the
    ''' other queries add rows to the table already there, so earlier rows stay in Tables(0).
    ''' </summary>
    Public dsDataset As DataSet = New DataSet

#Region "Atributos Generales"
    Private _Codigo As String = Nothing
    Private _Descripcion As String = Nothing
    ''' <summary>
    ''' A DateTime cannot hold Nothing, so these three fields start at DateTime.MinValue until
    ''' Buscar or a caller sets them.
    ''' </summary>
    Private _FechaCreacion As DateTime = Nothing
    Private _Version As String = Nothing
    Private _FechaUltVersion As DateTime = Nothing
    Private _FechaUltActualizacion As DateTime = Nothing
    Private _ServidorPruebas As String = Nothing
    Private _ServidorProduccion As String = Nothing
    Private _Imagen As String = Nothing

    ''' <summary>
    ''' These fields are write-only from outside and are read only by Agregar_Opcion_XML, which
    ''' copies them into the next OPCION element.
    ''' </summary>
    Private _IDOpcion As String = Nothing
    Private _DescripcionOpcion As String = Nothing
    Private _ModuloOpcion As String = Nothing
    Private _ProgramaOpcion As String = Nothing
    Private _ObservacionOpcion As String = Nothing
    Private _FUCOpcion As String = Nothing
#End Region

#Region "Parametros Busqueda Masiva"
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BBuscarTXT As String = ""
#End Region

    ''' <summary>
    ''' Only Buscar and BuscarMasivo set this; if either throws before reaching the row count check,
    ''' the value from the previous call remains.
    ''' </summary>
    Private _Existe As Boolean = False
    Private _Error As String = Nothing

    Private _strConexion As String = Nothing
    Private _Conn As OleDbConnection = Nothing

    ''' <summary>
    ''' Reused across saves; Genera_XML replaces its whole content with LoadXml, so any options
    ''' appended before that call are lost.
    ''' </summary>
    Private _docxml As New XmlDocument
    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal s As String)
            _strConexion = s
        End Set
    End Property
    Public ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property
    Public ReadOnly Property msgError() As String
        Get
            Return _Error
        End Get
    End Property

    Public Property Codigo() As String
        Get
            Return _Codigo
        End Get
        Set(ByVal v As String)
            _Codigo = v
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return _Descripcion
        End Get
        Set(ByVal v As String)
            _Descripcion = v
        End Set
    End Property
    Public Property FechaCreacion() As DateTime
        Get
            Return _FechaCreacion
        End Get
        Set(ByVal v As DateTime)
            _FechaCreacion = v
        End Set
    End Property
    Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal v As String)
            _Version = v
        End Set
    End Property
    Public Property FechaUltVersion() As DateTime
        Get
            Return _FechaUltVersion
        End Get
        Set(ByVal v As DateTime)
            _FechaUltVersion = v
        End Set
    End Property
    Public Property FechaUltActualizacion() As DateTime
        Get
            Return _FechaUltActualizacion
        End Get
        Set(ByVal v As DateTime)
            _FechaUltActualizacion = v
        End Set
    End Property
    Public Property ServidorPruebas() As String
        Get
            Return _ServidorPruebas
        End Get
        Set(ByVal v As String)
            _ServidorPruebas = v
        End Set
    End Property
    Public Property ServidorProduccion() As String
        Get
            Return _ServidorProduccion
        End Get
        Set(ByVal v As String)
            _ServidorProduccion = v
        End Set
    End Property
    Public Property Imagen() As String
        Get
            Return _Imagen
        End Get
        Set(ByVal v As String)
            _Imagen = v
        End Set
    End Property

    Public Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal v As String)
            _BOrden = v
        End Set
    End Property
    Public Property Forma() As String
        Get
            Return _BForma
        End Get
        Set(ByVal v As String)
            _BForma = v
        End Set
    End Property
    Public Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal v As String)
            _BBuscarTXT = v
        End Set
    End Property

    ''' <summary>
    ''' Write-only: the values can be set for the XML but not read back.
    ''' </summary>
    Public WriteOnly Property IDOpcion() As String
        Set(ByVal v As String)
            _IDOpcion = v
        End Set
    End Property
    Public WriteOnly Property DescripcionOpcion() As String
        Set(ByVal v As String)
            _DescripcionOpcion = v
        End Set
    End Property
    Public WriteOnly Property ModuloOpcion() As String
        Set(ByVal v As String)
            _ModuloOpcion = v
        End Set
    End Property
    Public WriteOnly Property ProgramaOpcion() As String
        Set(ByVal v As String)
            _ProgramaOpcion = v
        End Set
    End Property
    Public WriteOnly Property ObservacionOpcion() As String
        Set(ByVal v As String)
            _ObservacionOpcion = v
        End Set
    End Property
    Public WriteOnly Property FUCOpcion() As String
        Set(ByVal v As String)
            _FUCOpcion = v
        End Set
    End Property

    ''' <summary>
    ''' Needs Codigo set first; on an empty code only the message is set and no field or Existe
    ''' changes. Nothing compares equal to "" in VB, so an unset code also takes this branch.
    ''' </summary>
    Public Sub Buscar()
        _Error = ""
        If _Codigo = "" Then
            _Error = "Debe ingresar código del Sistema."
        Else
            Try
                Dim cnx As New Conection.Conexion
                cnx.Str_Conexion = _strConexion
                _Conn = cnx.AbrirConexion()
                ' Quotes are doubled so the value stays inside its SQL literal: a code of AB'C
                ' becomes @IdSistema='AB''C'.
                Dim dad As New OleDbDataAdapter("admi_Buscar_Sistema_M  @IdSistema='" & Replace(_Codigo, "'", "''") & "'", _Conn)
                dsDataset.Clear()
                dad.Fill(dsDataset)
                ' Assigning Item values to String and DateTime fields relies on implicit
                ' conversion; a DBNull in any column throws, the Catch sets the message, and
                ' fields assigned before that column keep their new values.
                If dsDataset.Tables(0).Rows.Count > 0 Then
                    _Codigo = dsDataset.Tables(0).Rows(0).Item("SIST_ID_SISTEMA")
                    _Descripcion = dsDataset.Tables(0).Rows(0).Item("SIST_DESCRIPCION")
                    _FechaCreacion = dsDataset.Tables(0).Rows(0).Item("SIST_FECHA_CREACION")
                    _Version = dsDataset.Tables(0).Rows(0).Item("SIST_VERSION")
                    _FechaUltVersion = dsDataset.Tables(0).Rows(0).Item("SIST_FECHA_ULTIMA_VERSION")
                    _FechaUltActualizacion = dsDataset.Tables(0).Rows(0).Item("SIST_FECHA_ULTIMA_ACTUALIZACION")
                    _ServidorPruebas = dsDataset.Tables(0).Rows(0).Item("SIST_SERVIDOR_DESARROLLO")
                    _ServidorProduccion = dsDataset.Tables(0).Rows(0).Item("SIST_SERVIDOR_PRODUCCION")
                    _Imagen = dsDataset.Tables(0).Rows(0).Item("SIST_URL_IMAGEN")
                    _Existe = True
                Else
                    ' When no row matches, the fields are reset to empty strings and the current
                    ' time, so a caller can start a new record from this state.
                    _Codigo = ""
                    _Descripcion = ""
                    _FechaCreacion = Now()
                    _Version = ""
                    _FechaUltVersion = Now()
                    _FechaUltActualizacion = Now()
                    _ServidorPruebas = ""
                    _ServidorProduccion = ""
                    _Imagen = ""
                    _Existe = False
                End If
                cnx.CerrarConexion(_Conn)
                dad.Dispose()
                ' Dispose does not remove the loaded tables; the rows stay readable in dsDataset
                ' afterwards.
                dsDataset.Dispose()
            Catch ex As Exception
                _Error = ex.Message
                ' CerrarConexion may not have run when the exception was raised, so the connection
                ' is closed here directly.
                If _Conn IsNot Nothing Then _Conn.Close()
            End Try
        End If
    End Sub
    Public Sub BuscarMasivo()
        Try
            Dim cnx As New Conection.Conexion
            cnx.Str_Conexion = _strConexion
            _Conn = cnx.AbrirConexion()
            Dim dad As New OleDbDataAdapter("admi_Buscar_Sistema_M  @IdSistema='', @Orden='" & Replace(_BOrden, "'", "''") & "', @Forma='" & Replace(_BForma, "'", "''") & "', @Buscar='" & Replace(_BBuscarTXT, "'", "''") & "'", _Conn)
            dsDataset.Clear()
            dad.Fill(dsDataset)
            If dsDataset.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            cnx.CerrarConexion(_Conn)
            dad.Dispose()
            dsDataset.Dispose()
        Catch ex As Exception
            _Error = ex.Message
            If _Conn IsNot Nothing Then _Conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Collects every missing-field message, one per line, instead of stopping at the first, and
    ''' returns True only when none was added. Unset (Nothing) strings count as empty here.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""
        If _Codigo = "" Then
            _Error = _Error & "- Debe ingresar el Código del Sistema." & vbCrLf
        End If
        If _Descripcion = "" Then
            _Error = _Error & "- Debe ingresar la Descripción del Sistema." & vbCrLf
        End If
        If _Version = "" Then
            _Error = _Error & "- Debe ingresar la Versión del Sistema." & vbCrLf
        End If
        If _ServidorPruebas = "" Then
            _Error = _Error & "- Debe ingresar el nombre o IP del servidor de pruebas." & vbCrLf
        End If
        If _ServidorProduccion = "" Then
            _Error = _Error & "- Debe ingresar el nombre o IP del servidor de producción." & vbCrLf
        End If
        If _Error = "" Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' The resulting text looks like &lt;ENVIOSQL&gt;&lt;SISTEMA id_sistema=".."
    ''' .../&gt;&lt;/ENVIOSQL&gt;, and Grabar sends it as InnerXml.
    ''' </summary>
    Public Sub Genera_XML()
        Dim Body As String = ""
        Body = "<?xml version='1.0' encoding='iso-8859-1'?>"
        Body = Body & "<ENVIOSQL></ENVIOSQL>"
        _docxml.LoadXml(Body)
        Dim Elemento As XmlElement = _docxml.CreateElement("SISTEMA")
        Elemento.Attributes.Append(Agregar_Atributo("id_sistema", _Codigo))
        Elemento.Attributes.Append(Agregar_Atributo("descripcion", _Descripcion))
        ' The DateTime fields are converted to text by the String parameter of Agregar_Atributo,
        ' using the current culture's date format, so the text sent depends on the machine's
        ' regional settings.
        Elemento.Attributes.Append(Agregar_Atributo("fechacreacion", _FechaCreacion))
        Elemento.Attributes.Append(Agregar_Atributo("Version", _Version))
        Elemento.Attributes.Append(Agregar_Atributo("fechaultimaversion", _FechaUltVersion))
        Elemento.Attributes.Append(Agregar_Atributo("fechaultimaactualizacion", _FechaUltActualizacion))
        Elemento.Attributes.Append(Agregar_Atributo("servidorprueba", _ServidorPruebas))
        Elemento.Attributes.Append(Agregar_Atributo("servidorproduccion", _ServidorProduccion))
        Elemento.Attributes.Append(Agregar_Atributo("Imagen", _Imagen))
        _docxml.DocumentElement.AppendChild(Elemento)
    End Sub
    ''' <summary>
    ''' Appends another OPCION element beside SISTEMA under the root. Genera_XML must run first: on
    ''' a document never loaded, DocumentElement is Nothing and this throws, and nothing here
    ''' catches it.
    ''' </summary>
    Public Sub Agregar_Opcion_XML()
        Dim Elemento As XmlElement = _docxml.CreateElement("OPCION")
        Elemento.Attributes.Append(Agregar_Atributo("id_Opcion", _IDOpcion))
        Elemento.Attributes.Append(Agregar_Atributo("descripcion", _DescripcionOpcion))
        Elemento.Attributes.Append(Agregar_Atributo("Modulo", _ModuloOpcion))
        Elemento.Attributes.Append(Agregar_Atributo("Programa", _ProgramaOpcion))
        Elemento.Attributes.Append(Agregar_Atributo("Observacion", _ObservacionOpcion))
        Elemento.Attributes.Append(Agregar_Atributo("Fecha_Actualizacion", _FUCOpcion))
        _docxml.DocumentElement.AppendChild(Elemento)
    End Sub
    ''' <summary>
    ''' When Validar_Datos fails, _Error already holds its list and nothing is sent. InnerXml is
    ''' embedded with quotes doubled, just like the other literals.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() Then
            Try
                Dim cnx As New Conection.Conexion
                cnx.Execute("admi_Actualiza_Sistemas", "@ID_Sistema='" & Replace(_Codigo, "'", "''") & "', @xml='" & Replace(_docxml.InnerXml, "'", "''") & "'", _strConexion)
                ' Execute reports failure through getError rather than an exception; rethrowing
                ' sends both kinds of failure through the same message below, which carries an
                ' HTML line break.
                If cnx.getError() <> "" Then
                    Throw New Exception(cnx.getError)
                End If
            Catch ex As Exception
                _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The attribute is created by _docxml, so it can only be appended to elements of that same
    ''' document. Markup characters in the value are escaped when InnerXml is produced.
    ''' </summary>
    Private Function Agregar_Atributo(ByVal nombre As String, ByVal valor As String) As XmlAttribute
        Dim x As XmlAttribute
        x = _docxml.CreateAttribute(nombre)
        x.Value = valor
        Return x
    End Function
    ''' <summary>
    ''' An empty code is thrown and caught here, so that message also gets the database-problem
    ''' prefix.
    ''' </summary>
    Public Sub Eliminar()
        _Error = ""
        Try
            If _Codigo = "" Then
                Throw New Exception("Debe ingresar código del Sistema.")
            End If
            Dim cnx As New Conection.Conexion
            cnx.Execute("admi_Elimina_Sistema", "@id_sistema='" & Replace(_Codigo, "'", "''") & "'", _strConexion)
            If cnx.getError() <> "" Then
                Throw New Exception(cnx.getError)
            End If
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
        End Try
    End Sub
    Public Function Buscar_Sistemas_Usuario(ByVal Usuario As String, ByVal Empresa As String, ByVal sucursal As Integer, ByVal Sistema As String, Optional ByVal Plataforma As String = "WIN") As DataSet
        Dim cnx As New Conection.Conexion
        cnx.Str_Conexion = _strConexion
        _Conn = cnx.AbrirConexion()
        Dim Coneccion As String
        If Sistema = "" Then
            Coneccion = "admi_Buscar_Sistemas @Usuario='" & Replace(Usuario, "'", "''") & "', @PlataForma='" & Replace(Plataforma, "'", "''") & "'"
        Else
            Coneccion = "admi_Buscar_Sistemas @Usuario='" & Replace(Usuario, "'", "''") & "', @ID_Sistema='" & Replace(Sistema, "'", "''") & "', @PlataForma='" & Replace(Plataforma, "'", "''") & "', @IDEmpresa='" & Replace(Empresa, "'", "''") & "'"
        End If
        Dim dad As New OleDbDataAdapter(Coneccion, _Conn)
        Try
            dad.Fill(dsDataset)
        Catch ex As Exception
            _Error = ex.Message
        Finally
            ' Set in Finally, so the DataSet is returned even when Fill failed; the caller then
            ' has to check msgError.
            Buscar_Sistemas_Usuario = dsDataset
            dad.Dispose()
            dsDataset.Dispose()
            cnx.CerrarConexion(_Conn)
        End Try
    End Function
    Public Function Buscar_Sistemas_Usuario_Menu(ByVal Usuario As String, ByVal Empresa As String, ByVal sucursal As Integer, Optional ByVal Ambiente As String = "WEB") As DataSet
        Dim cnx As New Conection.Conexion
        cnx.Str_Conexion = _strConexion
        _Conn = cnx.AbrirConexion()
        Dim Coneccion As String = "admi_Buscar_Sistemas_Menu @Usuario='" & Replace(Usuario, "'", "''") & "', @Plataforma='" & Replace(Ambiente, "'", "''") & "'"
        Dim dad As New OleDbDataAdapter(Coneccion, _Conn)
        Try
            dad.Fill(dsDataset)
        Catch ex As Exception
            _Error = ex.Message
        Finally
            Buscar_Sistemas_Usuario_Menu = dsDataset
            dad.Dispose()
            dsDataset.Dispose()
            cnx.CerrarConexion(_Conn)
        End Try
    End Function
    ''' <summary>
    ''' Fills the caller's ds, not dsDataset, and binds its first table only when it has rows;
    ''' otherwise the combo is left empty. A Nothing ds throws at Clear and ends in the Catch.
    ''' </summary>
    Public Sub Llenar_cboSistemaWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByRef ds As DataSet)
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            ' The DataSource is cleared before Items.Clear, because a data-bound WinForms ComboBox
            ' does not allow its Items to be changed.
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            Dim cnx As New Conection.Conexion
            cnx.Str_Conexion = _strConexion
            _Conn = cnx.AbrirConexion()
            ' These values are not quote-escaped; they are the fixed values assigned just above.
            Dim dad As New OleDbDataAdapter("admi_Buscar_Sistema_M  @IdSistema='', @Orden='" & _BOrden & "', @Forma='" & _BForma & "', @Buscar='" & _BBuscarTXT & "'", _Conn)
            dad.Fill(ds)
            cnx.CerrarConexion(_Conn)
            dad.Dispose()
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "SIST_DESCRIPCION"
                cbo.ValueMember = "SIST_ID_SISTEMA"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
            If _Conn IsNot Nothing Then _Conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same clear-fill-bind steps as Llenar_cboSistemaWForms but calls
    ''' admi_Buscar_Sistema_M2 with the given code and description, and leaves the search parameters
    ''' unchanged.
    ''' </summary>
    Public Sub Llenar_cboSistemaWForms_MasUno(ByRef cbo As System.Windows.Forms.ComboBox, ByRef ds As DataSet, ByVal Codigo As String, ByVal Descripcion As String)
        Try
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            Dim cnx As New Conection.Conexion
            cnx.Str_Conexion = _strConexion
            _Conn = cnx.AbrirConexion()
            Dim dad As New OleDbDataAdapter("admi_Buscar_Sistema_M2  @Codigo='" & Replace(Codigo, "'", "''") & "', @Descripcion='" & Replace(Descripcion, "'", "''") & "'", _Conn)
            dad.Fill(ds)
            cnx.CerrarConexion(_Conn)
            dad.Dispose()
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "SIST_DESCRIPCION"
                cbo.ValueMember = "SIST_ID_SISTEMA"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
            If _Conn IsNot Nothing Then _Conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Runs BuscarMasivo with the default parameters. If that query failed inside BuscarMasivo,
    ''' dsDataset may have no table; Tables(0) then throws, and the empty Catch leaves the list
    ''' unbound without setting a message.
    ''' </summary>
    Public Sub Llenar_cboSistemas(ByVal cbo As System.Web.UI.WebControls.DropDownList)
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            BuscarMasivo()
            cbo.DataSource = dsDataset.Tables(0)
            cbo.DataTextField = "SIST_DESCRIPCION"
            cbo.DataValueField = "SIST_ID_SISTEMA"
            cbo.DataBind()
        Catch
        Finally
            ' Runs in Finally after DataBind, so binding does not remove the entry and the list
            ' always begins with this placeholder, whose value is "0", even when loading failed.
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items(0).Value = 0
        End Try
    End Sub
End Class
