Imports Conection
Imports System.Windows.Forms

''' <summary>
''' Holds one user's data and its search settings, and talks to the database through Conexion using
''' stored procedures. Callers set strConexion before any database call. No method throws to its
''' caller: a failure leaves a message in msgError, and Buscar and BuscarMasivo also report through
''' Existe and dsDataset.
''' </summary>
Public Class USuarios
    Private _Codigo As String = Nothing
    Private _Nombre As String = Nothing
    Private _ApePat As String = Nothing
    Private _ApeMat As String = Nothing
    Private _NombreCompleto As String = Nothing
    Private _IDEmpresa As String = Nothing
    Private _IDSucursal As Integer = 0
    Private _IDPerfil As Integer = 0
    Private _Vigencia As Boolean = False
    Private _FechaDesde As Date
    Private _FechaHasta As Date
    Private _Password As String = Nothing
    Private _ConfPWD As String = Nothing
    ''' <summary>
    ''' Holds the stored password exactly as Buscar loaded it, so Armar_XML_Grabacion can tell
    ''' whether _Password was changed after loading.
    ''' </summary>
    Private _PwdHash As String = Nothing
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BBuscarTXT As String = ""
    ''' <summary>
    ''' Read only when _Origen is "WIN". Column 0 is a check value, and columns 3 and 4 hold the
    ''' company and branch ids of each row.
    ''' </summary>
    Private _grdEmpSuc As DataGridView
    Private _Origen As String = "WIN"
    Private _Rut As Decimal
    Private _DV As Char

    ''' <summary>
    ''' Set by Buscar (a user was found) and by BuscarMasivo (at least one row was returned).
    ''' </summary>
    Private _Existe As Boolean = False

    ''' <summary>
    ''' Buscar, Eliminar and Validar_Datos (through Grabar) set this to "" first. BuscarMasivo,
    ''' Grabar_Clave and BuscarEmpresaSucursal only assign it when they fail.
    ''' </summary>
    Private _Error As String = Nothing
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Shared by every query method and opened again on each call, so it only refers to the
    ''' connection of the most recent call.
    ''' </summary>
    Private _Conn As OleDb.OleDbConnection = Nothing     ' Conexión a la BD
    ''' <summary>
    ''' Reused by each Grabar. Its LoadXml call replaces the whole content, so elements from an
    ''' earlier save do not carry over.
    ''' </summary>
    Private _docxml As New Xml.XmlDocument                ' Documento XML para almacenar consulta
    ''' <summary>
    ''' Buscar and BuscarMasivo clear this and fill it, so a caller reads the BuscarMasivo result
    ''' list from here.
    ''' </summary>
    Public dsDataset As New DataSet

    Public Property Origen() As String
        Get
            Origen = _Origen
        End Get
        Set(ByVal value As String)
            _Origen = value
        End Set
    End Property

    Public Property strConexion() As String
        Get
            strConexion = _strConexion
        End Get
        Set(ByVal value As String)
            _strConexion = value
        End Set
    End Property

    Public ReadOnly Property Existe() As Boolean
        Get
            Existe = _Existe
        End Get
    End Property

    Public Property RUT() As Decimal
        Get
            RUT = _Rut
        End Get
        Set(ByVal value As Decimal)
            _Rut = value
        End Set
    End Property

    Public Property DV() As Char
        Get
            DV = _DV
        End Get
        Set(ByVal value As Char)
            _DV = value
        End Set
    End Property

    Public ReadOnly Property msgError() As String
        Get
            msgError = _Error
        End Get
    End Property

    Public ReadOnly Property NombreCompleto() As String
        Get
            NombreCompleto = _NombreCompleto
        End Get
    End Property

    Public Property Orden() As String
        Get
            Orden = _BOrden
        End Get
        Set(ByVal value As String)
            _BOrden = value
        End Set
    End Property

    Public Property Forma() As String
        Get
            Forma = _BForma
        End Get
        Set(ByVal value As String)
            _BForma = value
        End Set
    End Property

    Public Property BuscarTXT() As String
        Get
            BuscarTXT = _BBuscarTXT
        End Get
        Set(ByVal value As String)
            _BBuscarTXT = value
        End Set
    End Property

    Public Property grdEmpSuc() As DataGridView
        Get
            grdEmpSuc = _grdEmpSuc
        End Get
        Set(ByVal value As DataGridView)
            _grdEmpSuc = value
        End Set
    End Property

    Public Property Codigo() As String
        Get
            Codigo = _Codigo
        End Get
        Set(ByVal value As String)
            _Codigo = value
        End Set
    End Property

    Public Property Nombre() As String
        Get
            Nombre = _Nombre
        End Get
        Set(ByVal value As String)
            _Nombre = value
        End Set
    End Property

    Public Property ApePat() As String
        Get
            ApePat = _ApePat
        End Get
        Set(ByVal value As String)
            _ApePat = value
        End Set
    End Property

    Public Property ApeMat() As String
        Get
            ApeMat = _ApeMat
        End Get
        Set(ByVal value As String)
            _ApeMat = value
        End Set
    End Property

    Public Property IDEmpresa() As String
        Get
            IDEmpresa = _IDEmpresa
        End Get
        Set(ByVal value As String)
            _IDEmpresa = value
        End Set
    End Property


    Public Property IDSucursal() As Integer
        Get
            IDSucursal = _IDSucursal
        End Get
        Set(ByVal value As Integer)
            _IDSucursal = value
        End Set
    End Property

    Public Property IDPerfil() As Integer
        Get
            IDPerfil = _IDPerfil
        End Get
        Set(ByVal value As Integer)
            _IDPerfil = value
        End Set
    End Property

    Public Property Vigencia() As Boolean
        Get
            Vigencia = _Vigencia
        End Get
        Set(ByVal value As Boolean)
            _Vigencia = value
        End Set
    End Property

    Public Property FechaDesde() As Date
        Get
            FechaDesde = _FechaDesde
        End Get
        Set(ByVal value As Date)
            _FechaDesde = value
        End Set
    End Property

    Public Property FechaHasta() As Date
        Get
            FechaHasta = _FechaHasta
        End Get
        Set(ByVal value As Date)
            _FechaHasta = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only. Validar_Datos compares it with ConfPWD, and Armar_XML_Grabacion hashes it only
    ''' when it differs from the loaded value.
    ''' </summary>
    Public WriteOnly Property Password() As String
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property

    Public WriteOnly Property ConfPWD() As String
        Set(ByVal value As String)
            _ConfPWD = value
        End Set
    End Property

    ''' <summary>
    ''' Loads one user by _Codigo and copies the first result row into the fields. When no row comes
    ''' back, the fields are blanked and both dates are set to the current time. The password fields
    ''' and _NombreCompleto keep their earlier values in that case.
    ''' </summary>
    Public Sub Buscar()
        _Error = ""
        ' In VB a Nothing string compares equal to "", so an unset code also takes this branch.
        If _Codigo = "" Then
            _Error = "Debe ingresar el código del Usuario."
        Else
            Dim strConsulta = New OleDb.OleDbDataAdapter
            Try
                Dim objMovto As New Conexion
                objMovto.Str_Conexion = _strConexion

                _Conn = objMovto.AbrirConexion()

                ' Apostrophes are doubled so the code stays inside the quoted literal; for example
                ' O'Hara is sent as 'O''Hara'.
                strConsulta = New OleDb.OleDbDataAdapter("admi_Buscar_Usuario_M  @idUsuario='" & Replace(_Codigo, "'", "''") & "'", _Conn)
                ' Clearing first ensures Tables(0) holds only this query's rows and not rows left
                ' by an earlier search.
                dsDataset.Clear()
                strConsulta.Fill(dsDataset)

                'Transforma Filas en Columnas
                If dsDataset.Tables(0).Rows.Count > 0 Then
                    _Nombre = dsDataset.Tables(0).Rows(0).Item("USER_NOMBRE")
                    _ApePat = dsDataset.Tables(0).Rows(0).Item("USER_APELLIDO_PATERNO")
                    _ApeMat = dsDataset.Tables(0).Rows(0).Item("USER_APELLIDO_MATERNO")
                    _NombreCompleto = _Nombre & " " & _ApePat & " " & _ApeMat
                    _IDPerfil = dsDataset.Tables(0).Rows(0).Item("PERF_ID_PERFIL")
                    _IDEmpresa = dsDataset.Tables(0).Rows(0).Item("EMPR_ID_EMPRESA")
                    _IDSucursal = dsDataset.Tables(0).Rows(0).Item("SUCU_ID_SUCURSAL")
                    ' USER_VIGENCIA "V" maps to True, and any other value maps to False.
                    ' Armar_XML_Grabacion writes it back as "V" or "N".
                    _Vigencia = IIf(dsDataset.Tables(0).Rows(0).Item("USER_VIGENCIA") = "V", True, False)
                    _FechaDesde = dsDataset.Tables(0).Rows(0).Item("USER_VIGENCIA_DESDE")
                    _FechaHasta = dsDataset.Tables(0).Rows(0).Item("USER_VIGENCIA_HASTA")
                    ' The stored password goes into _Password, _ConfPWD and _PwdHash alike. A
                    ' later Grabar with no new password therefore passes the confirmation check
                    ' and sends the stored value unchanged.
                    _Password = dsDataset.Tables(0).Rows(0).Item("USER_PASSWORD")
                    _ConfPWD = dsDataset.Tables(0).Rows(0).Item("USER_PASSWORD")
                    _PwdHash = _Password
                    _Rut = dsDataset.Tables(0).Rows(0).Item("USER_RUT")
                    _DV = dsDataset.Tables(0).Rows(0).Item("USER_DV")
                    _Existe = True
                Else
                    _Nombre = ""
                    _ApePat = ""
                    _ApeMat = ""
                    _IDPerfil = 0
                    _IDEmpresa = ""
                    _IDSucursal = 0
                    _Vigencia = False
                    _FechaDesde = Now()
                    _FechaHasta = Now()
                    _Rut = 0
                    _DV = ""
                    _Existe = False
                End If

                objMovto.CerrarConexion(_Conn)
                strConsulta.Dispose()
                dsDataset.Dispose()

            Catch ex As Exception
                ' Fields assigned before the failure keep their new values, and _Existe is left as
                ' it was.
                _Error = ex.Message
                If _Conn IsNot Nothing Then _Conn.Close()
                strConsulta.Dispose()
            End Try
        End If
    End Sub

    Public Sub BuscarMasivo()
        Try
            Dim objMovto As New Conexion
            Dim strConsulta = New OleDb.OleDbDataAdapter
            objMovto.Str_Conexion = _strConexion

            _Conn = objMovto.AbrirConexion()

            ' The numeric ids are appended without quotes; for example _IDPerfil = 0 produces
            ' "@idPerfil=0".
            strConsulta = New OleDb.OleDbDataAdapter("admi_Buscar_Usuario_M  @idUsuario='', @Orden='" & Replace(_BOrden, "'", "''") & "', @Forma='" & Replace(_BForma, "'", "''") & "', @Buscar='" & Replace(_BBuscarTXT, "'", "''") & "', @idPerfil=" & _IDPerfil & ", @idEmpresa='" & Replace(_IDEmpresa, "'", "''") & "', @idSucursal=" & _IDSucursal, _Conn)
            dsDataset.Clear()
            strConsulta.Fill(dsDataset)

            'Transforma Filas en Columnas
            If dsDataset.Tables(0).Rows.Count > 0 Then
                _Existe = True

            Else
                _Existe = False
            End If

            objMovto.CerrarConexion(_Conn)
            strConsulta.Dispose()
            dsDataset.Dispose()

        Catch ex As Exception
            _Error = ex.Message
            If _Conn IsNot Nothing Then _Conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Collects every failed rule, each on its own line ending in vbCrLf, so msgError lists all
    ''' problems at once. For example, an empty name together with a RUT of 0 yields two lines and
    ''' returns False.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""

        If _Codigo = "" Then
            _Error = _Error & "- Debe ingresar el Código del Usuario." & vbCrLf
        End If
        If _Nombre = "" Then
            _Error = _Error & "- Debe ingresar el nombre del Usuario." & vbCrLf
        End If
        If _Rut = 0 Then
            _Error = _Error & "- Debe ingresar el R.U.T." & vbCrLf
        End If
        If _IDEmpresa = "" Then
            _Error = _Error & "- Debe ingresar la Empresa." & vbCrLf
        End If
        If _IDSucursal <= 0 Then
            _Error = _Error & "- Debe ingresar la Sucursal." & vbCrLf
        End If
        If _IDPerfil <= 0 Then
            _Error = _Error & "- Debe ingresar el Perfil." & vbCrLf
        End If
        ' After Buscar both values hold the stored password. Setting only Password makes this
        ' check fail unless ConfPWD is set to the same text.
        If _Password <> _ConfPWD Then
            _Error = _Error & "- La Confirmación de la Password no corresponde." & vbCrLf
        End If

        If _Error = "" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Saves only when Validar_Datos passes; otherwise msgError keeps the validation lines. The
    ''' user and the companies chosen for it are sent together as a single XML text argument.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() = True Then
            Try
                ' Grabar en la BD
                Dim objMovto As New Conexion
                Dim strxmlUS As String
                strxmlUS = ""
                ' The root element ENVIOSQL is where Armar_XML_Grabacion appends the USUARIO and
                ' EMPRESA elements.
                strxmlUS = "<?xml version='1.0'?>"
                strxmlUS = strxmlUS & "<ENVIOSQL></ENVIOSQL>"
                ' Se formaliza el documento de grabación.
                _docxml.LoadXml(strxmlUS)
                ' SE LLAMA A LA FUNCIÓN PARA ARMAR EL XML DE GRABACIÓN
                Armar_XML_Grabacion()
                ' The whole XML is wrapped in one quoted literal with its apostrophes doubled, the
                ' same quoting rule used for the query texts.
                objMovto.Execute("admi_Actualiza_Usuario", "'" & Replace(_docxml.InnerXml, "'", "''") & "'", _strConexion)
                ' Conexion reports failures through getError instead of throwing, so the error is
                ' rethrown here to get the common message prefix in the Catch.
                If Not objMovto.getError = Nothing Then
                    Throw New Exception(objMovto.getError)
                End If
            Catch ex As Exception
                _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & "<BR>" & ex.Message
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Adds one USUARIO element holding the user's fields, then one EMPRESA element per checked
    ''' grid row. Numbers, dates and the Char become text through the String parameter of
    ''' Agregar_Atributo.
    ''' </summary>
    Private Sub Armar_XML_Grabacion()
        Dim iDet As Integer = 0
        Dim nDet As Xml.XmlElement
        nDet = _docxml.CreateElement("USUARIO")
        Dim md5Obj As System.Security.Cryptography.MD5
        md5Obj = System.Security.Cryptography.MD5.Create
        nDet.Attributes.Append(Agregar_Atributo("Cuenta", _Codigo))
        nDet.Attributes.Append(Agregar_Atributo("ID_Perfil", _IDPerfil))
        nDet.Attributes.Append(Agregar_Atributo("ID_Empresa", _IDEmpresa))
        nDet.Attributes.Append(Agregar_Atributo("ID_Sucursal", _IDSucursal))
        nDet.Attributes.Append(Agregar_Atributo("Nombre", _Nombre))
        nDet.Attributes.Append(Agregar_Atributo("ApePat", _ApePat))
        nDet.Attributes.Append(Agregar_Atributo("ApeMat", _ApeMat))
        ' A password is hashed only when it is non-empty and differs from the loaded one. An
        ' unchanged password goes out as the stored value, and a new "abc" goes out as
        ' getMd5Hash("abc").
        nDet.Attributes.Append(Agregar_Atributo("Passwd", IIf(_Password <> "" AndAlso _Password <> _PwdHash, getMd5Hash(_Password), _Password)))
        nDet.Attributes.Append(Agregar_Atributo("VigDesde", _FechaDesde))
        nDet.Attributes.Append(Agregar_Atributo("VigHasta", _FechaHasta))
        nDet.Attributes.Append(Agregar_Atributo("RUT", _Rut))
        nDet.Attributes.Append(Agregar_Atributo("DV", _DV))
        nDet.Attributes.Append(Agregar_Atributo("Vigencia", IIf(_Vigencia, "V", "N")))
        _docxml.DocumentElement.AppendChild(nDet)

        ' When Origen is not "WIN", no EMPRESA elements are sent. When it is "WIN", grdEmpSuc must
        ' already be assigned.
        If _Origen = "WIN" Then
            For Each fila As DataGridViewRow In _grdEmpSuc.Rows
                ' Only rows whose first cell converts to True produce an EMPRESA element.
                If CBool(fila.Cells(0).Value) = True Then
                    nDet = _docxml.CreateElement("EMPRESA")
                    nDet.Attributes.Append(Agregar_Atributo("ID_Empresa", fila.Cells(3).Value))
                    nDet.Attributes.Append(Agregar_Atributo("ID_Sucursal", fila.Cells(4).Value))
                    _docxml.DocumentElement.AppendChild(nDet)
                End If
            Next fila
        End If
    End Sub

    ''' <summary>
    ''' Changes only the password of _Codigo, without Validar_Datos. Unlike Grabar, it always sends
    ''' getMd5Hash(_Password), even when the password is empty.
    ''' </summary>
    Public Sub Grabar_Clave()
        Try
            ' Grabar en la BD
            Dim objMovto As New Conexion
            objMovto.Execute("admi_Cambio_Password", "@Cuenta='" & Replace(_Codigo, "'", "''") & "', @Password='" & getMd5Hash(_Password) & "'", _strConexion)
            If Not objMovto.getError = Nothing Then
                Throw New Exception(objMovto.getError)
            End If
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & "<BR>" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Encodes the text with Encoding.Default, the system's ANSI code page, so non-ASCII text gives
    ''' different bytes, and a different hash, under different code pages. The 16 digest bytes
    ''' become 32 hex characters, which are then uppercased; a byte of 10 gives "0a" and finally
    ''' "0A".
    ''' </summary>
    Public Function getMd5Hash(ByVal input As String) As String
        ' Crea una instancia de Md5 para generar el hash de una cadena.
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider
        ' Convierte la cadena de entrada en un array de bytes y calcula el hash.
        Dim data As Byte() = md5Obj.ComputeHash(System.Text.Encoding.Default.GetBytes(input))
        ' Crea un nuevo Stringbuilder (colección de caracteres) para formar la nueva cadena.
        Dim sBuilder As New System.Text.StringBuilder()
        ' Recorre cada byte del array de bytes en data y da formato hexadecimal almacenándolos en sBuilder.
        Dim i As Integer
        For i = 0 To data.Length - 1
            sBuilder.Append(data(i).ToString("x2"))
        Next i
        ' Retorna la cadena hexadecimal.
        Return UCase(sBuilder.ToString)
    End Function

    ''' <summary>
    ''' The attribute is created by _docxml, so it belongs to that document and can be appended to
    ''' its elements.
    ''' </summary>
    Private Function Agregar_Atributo(ByVal nombre As String, ByVal valor As String) As Xml.XmlAttribute
        Dim attr As Xml.XmlAttribute
        attr = _docxml.CreateAttribute(nombre)
        attr.Value = valor
        Return attr
    End Function

    ''' <summary>
    ''' An empty code is thrown into the same Catch, so its message also gets the common prefix, for
    ''' example "Existen problemas ...&lt;BR&gt;Debe ingresar código del Usuario."
    ''' </summary>
    Public Sub Eliminar()
        _Error = ""
        Try
            If _Codigo = "" Then
                Throw New Exception("Debe ingresar código del Usuario.")
            End If
            ' Eliminar Registro de la BD
            Dim objMovto As New Conexion
            objMovto.Execute("admi_Elimina_Usuario", "@Cuenta='" & Replace(_Codigo, "'", "''") & "'", _strConexion)
            If Not objMovto.getError = Nothing Then
                Throw New Exception(objMovto.getError)
            End If
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & "<BR>" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's DataSet with the company and branch rows of idUsuario. Nothing about the
    ''' result is stored in this object.
    ''' </summary>
    Public Sub BuscarEmpresaSucursal(ByVal idUsuario As String, ByRef ds As DataSet)
        Try
            Dim objMovto As New Conexion
            objMovto.Str_Conexion = _strConexion
            _Conn = objMovto.AbrirConexion()

            Dim strConsulta As New OleDb.OleDbDataAdapter("admi_Buscar_Empresa_Sucursal_Usuario  @idUsuario='" & Replace(idUsuario, "'", "''") & "'", _Conn)
            ' ds is not cleared first, so Fill adds these rows to whatever the DataSet already
            ' holds.
            strConsulta.Fill(ds)

            objMovto.CerrarConexion(_Conn)
            strConsulta.Dispose()
        Catch ex As Exception
            ' Only the message is kept, and ds may hold whatever rows were loaded before the
            ' failure.
            _Error = ex.Message
            If _Conn IsNot Nothing Then _Conn.Close()
        End Try
    End Sub


End Class
