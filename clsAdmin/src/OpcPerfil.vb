Imports System.Data.OleDb
Imports System.Xml
Public Class OpcPerfil
    ''' <summary>
    ''' Each of the eight permission fields holds its flag as text. The matching Boolean property
    ''' treats only "S" as True, and Acciones_Opcion fills all eight from the database.
    ''' </summary>
    Private _opcGrabar As String    'Grabar
    Private _opcEliminar As String  'Eliminar
    Private _opcBuscar As String    'Buscar
    Private _opcImprimir As String  'Imprimir
    Private _opcCancelar As String  'Cancelar
    Private _opcOtro01 As String    'Para ocupar de acuerdo a las necesidades
    Private _opcOtro02 As String    'Para ocupar de acuerdo a las necesidades
    Private _opcOtro03 As String    'Para ocupar de acuerdo a las necesidades
    ''' <summary>
    ''' Only Buscar_Opciones_Perfil sets this, from whether its first result table has rows. It
    ''' stays False until that method runs.
    ''' </summary>
    Private _Existe As Boolean = False
    ''' <summary>
    ''' The query methods write this only from their catch blocks. Grabar and Eliminar first reset
    ''' it to an empty string.
    ''' </summary>
    Private _Error As String = Nothing
    Private _strConexion As String = Nothing
    Private _Conn As OleDbConnection = Nothing
    ''' <summary>
    ''' Receives the option row read by Acciones_Opcion and is cleared before each fill.
    ''' </summary>
    Public dsOpcPerfil As New DataSet
    ''' <summary>
    ''' Holds the batch of option rows that Inicilizar_XML and Agregar_Fila build and Grabar sends
    ''' as text. A new XmlDocument has no root, so Inicilizar_XML must run before Agregar_Fila.
    ''' </summary>
    Private _docxml As New XmlDocument
    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal Value As String)
            _strConexion = Value
        End Set
    End Property
    Public ReadOnly Property Existe() As Boolean   '{Get;}
        Get
            Return _Existe
        End Get
    End Property
    Public ReadOnly Property msgError() As String    '{Get; }
        Get
            Return _Error
        End Get
    End Property
    Public Property opcGrabar() As Boolean     '{Get; Set;}
        Get
            ' Only an exact uppercase "S" reads as True. "N", "s" and Nothing (before any load)
            ' all read as False.
            If _opcGrabar = "S" Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            ' The setter always stores "S" or "N", so reading the property back gives the same
            ' Boolean.
            If Value = True Then _opcGrabar = "S" Else _opcGrabar = "N"
        End Set
    End Property
    Public Property opcEliminar() As Boolean     '{Get; Set;}
        Get
            If _opcEliminar = "S" Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then _opcEliminar = "S" Else _opcEliminar = "N"
        End Set
    End Property
    Public Property opcBuscar() As Boolean     '{Get; Set;}
        Get
            If _opcBuscar = "S" Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then _opcBuscar = "S" Else _opcBuscar = "N"
        End Set
    End Property
    Public Property opcImprimir() As Boolean     '{Get; Set;}
        Get
            If _opcImprimir = "S" Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then _opcImprimir = "S" Else _opcImprimir = "N"
        End Set
    End Property
    Public Property opcCancelar() As Boolean     '{Get; Set;}
        Get
            If _opcCancelar = "S" Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then _opcCancelar = "S" Else _opcCancelar = "N"
        End Set
    End Property
    Public Property opcOtro01() As Boolean
        Get
            If _opcOtro01 = "S" Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then _opcOtro01 = "S" Else _opcOtro01 = "N"
        End Set
    End Property
    Public Property opcOtro02() As Boolean
        Get
            If _opcOtro02 = "S" Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then _opcOtro02 = "S" Else _opcOtro02 = "N"
        End Set
    End Property
    Public Property opcOtro03() As Boolean
        Get
            If _opcOtro03 = "S" Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then _opcOtro03 = "S" Else _opcOtro03 = "N"
        End Set
    End Property
    ''' <summary>
    ''' Loads the eight permission flags for one user, system and program from the first row that
    ''' admi_Buscar_Opcion_Perfil returns. Each argument is sent as a quoted text literal with its
    ''' single quotes doubled, so d'Or is sent as 'd''Or'.
    ''' </summary>
    Public Sub Acciones_Opcion(ByVal Usuario As String, ByVal Sistema As String, ByVal Programa As String)
        Dim Control As New Conection.Conexion
        Control.Str_Conexion = _strConexion
        Me._Conn = Control.AbrirConexion()
        Dim AdapterUsu As New OleDbDataAdapter("admi_Buscar_Opcion_Perfil '" & Replace(Usuario, "'", "''") & "','" & Replace(Sistema, "'", "''") & "','" & Replace(Programa, "'", "''") & "'", Me._Conn)
        Try
            ' Fill appends to tables that already exist, so clearing first keeps Rows(0) from
            ' being a row left by an earlier call.
            dsOpcPerfil.Clear()
            AdapterUsu.Fill(dsOpcPerfil)
            If dsOpcPerfil.Tables(0).Rows.Count > 0 Then
                ' Columns are read by name and converted to String implicitly. A DBNull value
                ' raises a cast error that reaches the catch, leaving the flags assigned before it
                ' updated and the rest unchanged.
                Me._opcGrabar = dsOpcPerfil.Tables(0).Rows(0)("Grabar")
                Me._opcEliminar = dsOpcPerfil.Tables(0).Rows(0)("Eliminar")
                Me._opcBuscar = dsOpcPerfil.Tables(0).Rows(0)("Buscar")
                Me._opcImprimir = dsOpcPerfil.Tables(0).Rows(0)("Imprimir")
                Me._opcCancelar = dsOpcPerfil.Tables(0).Rows(0)("Cancelar")
                Me._opcOtro01 = dsOpcPerfil.Tables(0).Rows(0)("Otro01")
                Me._opcOtro02 = dsOpcPerfil.Tables(0).Rows(0)("Otro02")
                Me._opcOtro03 = dsOpcPerfil.Tables(0).Rows(0)("Otro03")
            Else
                ' With no matching row every permission is denied, so every Boolean property reads
                ' False.
                Me._opcGrabar = "N"
                Me._opcEliminar = "N"
                Me._opcBuscar = "N"
                Me._opcImprimir = "N"
                Me._opcCancelar = "N"
                Me._opcOtro01 = "N"
                Me._opcOtro02 = "N"
                Me._opcOtro03 = "N"
            End If

        Catch ex As Exception
            ' On failure the flags keep their earlier values and msgError carries the message.
            ' This method does not reset msgError beforehand.
            Me._Error = ex.Message
        Finally
            AdapterUsu.Dispose()
            dsOpcPerfil.Dispose()
            Control.CerrarConexion(_Conn)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's data set with the option rows of one profile in one system and sets
    ''' Existe from whether the first table has rows. idPerfil is an Integer and is concatenated
    ''' unquoted, while idSistema is quoted with its single quotes doubled.
    ''' </summary>
    Public Sub Buscar_Opciones_Perfil(ByVal idPerfil As Integer, ByVal idSistema As String, ByRef ds As DataSet)
        Dim Control As New Conection.Conexion
        Control.Str_Conexion = _strConexion
        Me._Conn = Control.AbrirConexion()
        Dim AdapterUsu As New OleDbDataAdapter("admi_Buscar_Perfil_Opciones @IdPerfil=" & idPerfil & ", @IdSistema='" & Replace(idSistema, "'", "''") & "'", Me._Conn)
        Try
            ' Fill adds to whatever the caller's data set already holds, and Tables(0) is its
            ' first table, so pass an empty data set to test only this result.
            AdapterUsu.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
        Catch ex As Exception
            Me._Error = ex.Message
        Finally
            AdapterUsu.Dispose()
            ds.Dispose()
            Control.CerrarConexion(_Conn)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the whole document with an empty ENVIOSQL root, discarding any rows added earlier.
    ''' Call it before each batch of Agregar_Fila calls.
    ''' </summary>
    Public Sub Inicilizar_XML()
        Dim str As String = ""
        str = "<?xml version='1.0'?>"
        str = str & "<ENVIOSQL></ENVIOSQL>"
        _docxml.LoadXml(str)
    End Sub
    ''' <summary>
    ''' Appends one OPCIONPERFIL element under the ENVIOSQL root with twelve attributes, each taken
    ''' verbatim as a string. Quotes, ampersands and angle brackets in the values are escaped when
    ''' the document is serialized.
    ''' </summary>
    Public Sub Agregar_Fila(ByVal idOpcion As String, ByVal Vigencia As String, ByVal VigenciaDesde As String, ByVal VigenciaHasta As String, ByVal Grabar As String, ByVal Eliminar As String, ByVal Buscar As String, ByVal Imprimir As String, ByVal Cancelar As String, ByVal Otro01 As String, ByVal Otro02 As String, ByVal Otro03 As String)
        Dim fila As XmlElement
        Dim ind As Integer = 0
        fila = _docxml.CreateElement("OPCIONPERFIL")
        fila.Attributes.Append(Agregar_Atributo("ID_Opcion", idOpcion))
        fila.Attributes.Append(Agregar_Atributo("Vigencia_Desde", VigenciaDesde))
        fila.Attributes.Append(Agregar_Atributo("Vigencia_Hasta", VigenciaHasta))
        fila.Attributes.Append(Agregar_Atributo("Vigencia", Vigencia))
        fila.Attributes.Append(Agregar_Atributo("Grabar", Grabar))
        fila.Attributes.Append(Agregar_Atributo("Eliminar", Eliminar))
        fila.Attributes.Append(Agregar_Atributo("Buscar", Buscar))
        fila.Attributes.Append(Agregar_Atributo("Imprimir", Imprimir))
        fila.Attributes.Append(Agregar_Atributo("Cancelar", Cancelar))
        fila.Attributes.Append(Agregar_Atributo("Otro01", Otro01))
        fila.Attributes.Append(Agregar_Atributo("Otro02", Otro02))
        fila.Attributes.Append(Agregar_Atributo("Otro03", Otro03))
        _docxml.DocumentElement.AppendChild(fila)
    End Sub
    ''' <summary>
    ''' The attribute is created by _docxml itself, because an attribute made by another XmlDocument
    ''' cannot be appended to this document's elements.
    ''' </summary>
    Private Function Agregar_Atributo(ByVal nombre As String, ByVal valor As String) As XmlAttribute
        Dim atr_row As XmlAttribute
        atr_row = _docxml.CreateAttribute(nombre)
        atr_row.Value = valor
        Agregar_Atributo = atr_row
    End Function
    ''' <summary>
    ''' Sends the batch to admi_Actualiza_Perfil_Opciones as one text argument, with the serialized
    ''' XML's single quotes doubled so it stays inside the quoted literal. Afterwards an empty
    ''' msgError means success.
    ''' </summary>
    Public Sub Grabar(ByVal idPerfil As Integer, ByVal idSistema As String)
        Me._Error = ""
        Dim ogfi As Conection.Conexion
        Try
            ogfi = New Conection.Conexion
            ogfi.Execute("admi_Actualiza_Perfil_Opciones @Id_Perfil=" & idPerfil & ", @ID_Sistema='" & Replace(idSistema, "'", "''") & "', @xml='" & Replace(_docxml.InnerXml, "'", "''") & "'", "", _strConexion)
            ' A failure reported through getError is rethrown so it follows the same path as a
            ' thrown error and gets the same prefixed message.
            If ogfi.getError <> "" Then Throw New Exception(ogfi.getError)
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & "<BR>" & ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the options of one profile in one system through admi_Elimina_Perfil_Opciones.
    ''' Unlike Grabar, the procedure name and its argument list are passed to Execute as separate
    ''' strings.
    ''' </summary>
    Public Sub Eliminar(ByVal idPerfil As Integer, ByVal idSistema As String)
        Me._Error = ""
        Try
            Dim ogfi As New Conection.Conexion
            ogfi.Execute("admi_Elimina_Perfil_Opciones", "@Id_Perfil=" & idPerfil & ", @ID_Sistema='" & Replace(idSistema, "'", "''") & "'", _strConexion)
            If ogfi.getError <> "" Then Throw New Exception(ogfi.getError)
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & "<BR>" & ex.Message
        End Try
    End Sub
End Class
