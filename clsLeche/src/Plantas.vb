''' <summary>
''' Reads, lists, saves and deletes plant records held in a dtoPlantas through named database
''' procedures over an OleDb connection built from strConexion. Buscar loads one record by
''' PLAT_CODIGO into the DTO. BuscarMasivo fills the public dsDataSet with rows matching the shared
''' order, direction, text and vigencia fields, and the list filler binds a caller's CheckedListBox.
''' Grabar and Eliminar serialize the whole DTO and pass it as one quoted argument to
''' Conection.Conexion.Execute. The reading methods close the connection in a Finally block, so it
''' is released on success and on failure alike; strConexion must be set before any call.
''' </summary>
Public Class Plantas

    ''' <summary>
    ''' Working record. Buscar overwrites every field, either from the found row or by resetting
    ''' them all, and Grabar and Eliminar send it serialized.
    ''' </summary>
    Private _DTO As New dtoPlantas
    '----------------------------------------------------
    ' Parámetros de búsqueda
    Private _BOrden As String = "A"    ' Campo de orden en la búsqueda
    Private _BForma As String = "A"    ' Forma del Orden (Ascendente o Descendente)
    ''' <summary>
    ''' Empty by default and used only by BuscarMasivo, because the list filler always sends '1'.
    ''' </summary>
    Private _BVigencia As String = ""    ' Estado Vigencia del registro
    Private _BBuscarTXT As String = ""    ' Buscar string de caracteres
    '----------------------------------------------------
    Private _Error As String = Nothing
    ''' <summary>
    ''' True only after the last search returned at least one row. If the search throws, the
    ''' previous value stays.
    ''' </summary>
    Private _Existe As Boolean = False
    '
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Holds the connection opened by the last reading method, so Finally can hand it back to
    ''' CerrarConexion.
    ''' </summary>
    Private _Conn As OleDb.OleDbConnection = Nothing

    ''' <summary>
    ''' Result of Buscar and BuscarMasivo, cleared at the start of each.
    ''' </summary>
    Public dsDataSet As New DataSet

    Public Property DTO() As dtoPlantas
        Get
            Return _DTO
        End Get
        Set(value As dtoPlantas)
            _DTO = value
        End Set
    End Property

    Public Property strConexion() As String
        Get
            Return _strConexion
        End Get
        Set(ByVal value As String)
            _strConexion = value
        End Set
    End Property

    Public ReadOnly Property Existe() As Boolean
        Get
            Return _Existe
        End Get
    End Property

    Public Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal value As String)
            _BOrden = value
        End Set
    End Property

    Public Property Forma() As String
        Get
            Return _BForma
        End Get
        Set(ByVal value As String)
            _BForma = value
        End Set
    End Property

    Public Property BuscarVigencia() As String
        Get
            Return _BVigencia
        End Get
        Set(ByVal value As String)
            _BVigencia = value
        End Set
    End Property

    Public Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal value As String)
            _BBuscarTXT = value
        End Set
    End Property

    ''' <summary>
    ''' Loads one plant by code. Each column of the first row is assigned straight into the DTO, so
    ''' a missing column or a value the field can't take raises an exception, which is rethrown with
    ''' its message only. On a miss every field is reset, the code included, which leaves a DTO that
    ''' Grabar would reject.
    ''' </summary>
    Public Sub Buscar()
        ' Starts as Nothing so Finally can tell whether the connection object was ever created.
        Dim Cnn As Conection.Conexion = Nothing
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '---------------------------------------------------------------------------------------
        Try
            ' Only zero is rejected; the three-digit range in the message is not checked here.
            If _DTO.PLAT_CODIGO = 0 Then
                Throw New Exception("- Debe ingresar el código (numerico de tres digitos enteros entre 001 y 999 inclusive)." & vbCrLf)
            End If
            '
            dsDataSet.Clear()
            '
            Cnn = New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            '
            da = New OleDb.OleDbDataAdapter("Courier_Buscar_Plantas  @Codigo=" & _DTO.PLAT_CODIGO, _Conn)
            da.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _DTO.PLAT_RUT = dsDataSet.Tables(0).Rows(0).Item("PLAT_RUT")
                _DTO.PLAT_DV = dsDataSet.Tables(0).Rows(0).Item("PLAT_DV")
                _DTO.PLAT_NOMBRE = dsDataSet.Tables(0).Rows(0).Item("PLAT_NOMBRE")
                _DTO.PLAT_ABREVIACION = dsDataSet.Tables(0).Rows(0).Item("PLAT_ABREVIACION")
                _DTO.PLAT_DIRECCIOM = dsDataSet.Tables(0).Rows(0).Item("PLAT_DIRECCIOM")
                _DTO.PLAT_COMUNA = dsDataSet.Tables(0).Rows(0).Item("PLAT_COMUNA")
                _DTO.PLAT_CIUDAD = dsDataSet.Tables(0).Rows(0).Item("PLAT_CIUDAD")
                _DTO.PLAT_IND_COMISION = dsDataSet.Tables(0).Rows(0).Item("PLAT_IND_COMISION")
                _DTO.PLAT_PORCENTAJE_COMISION = dsDataSet.Tables(0).Rows(0).Item("PLAT_PORCENTAJE_COMISION")
                _DTO.PLAT_VIGENCIA = dsDataSet.Tables(0).Rows(0).Item("PLAT_VIGENCIA")
                _DTO.PLAT_FECHA_INGRESO = dsDataSet.Tables(0).Rows(0).Item("PLAT_FECHA_INGRESO")
                _DTO.USER_CUENTA_INGRESO = dsDataSet.Tables(0).Rows(0).Item("USER_CUENTA_INGRESO")
                _DTO.PLAT_FECHA_ULTMOD = dsDataSet.Tables(0).Rows(0).Item("PLAT_FECHA_ULTMOD")
                _DTO.USER_CUENTA_ULTMOD = dsDataSet.Tables(0).Rows(0).Item("USER_CUENTA_ULTMOD")
                _Existe = True
            Else
                ' Not found: numeric fields go to 0, text and date fields to empty strings, and
                ' Existe becomes False.
                _DTO.PLAT_CODIGO = 0
                _DTO.PLAT_RUT = 0
                _DTO.PLAT_DV = ""
                _DTO.PLAT_NOMBRE = ""
                _DTO.PLAT_ABREVIACION = ""
                _DTO.PLAT_DIRECCIOM = ""
                _DTO.PLAT_COMUNA = 0
                _DTO.PLAT_CIUDAD = 0
                _DTO.PLAT_IND_COMISION = 0
                _DTO.PLAT_PORCENTAJE_COMISION = 0
                _DTO.PLAT_VIGENCIA = 0
                _DTO.PLAT_FECHA_INGRESO = ""
                _DTO.USER_CUENTA_INGRESO = ""
                _DTO.PLAT_FECHA_ULTMOD = ""
                _DTO.USER_CUENTA_ULTMOD = ""
                _Existe = False
            End If
            '
            da.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            ' Runs after success and after the rethrow in Catch, so the connection is closed in
            ' both cases. It is skipped only when the failure came before Cnn was created, as when
            ' the zero-code check throws.
            If Cnn IsNot Nothing Then Cnn.CerrarConexion(_Conn)
        End Try
    End Sub

    Public Sub BuscarMasivo()
        Dim Cnn As Conection.Conexion = Nothing
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '----------------------------------------------------------------------------------
        Try
            dsDataSet.Clear()
            Cnn = New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            ' Single quotes in each text field are doubled so every value stays inside its
            ' literal. With the defaults, the call sends @Orden='A', @Forma='A', @Buscar='' and
            ' @Vigencia=''.
            da = New OleDb.OleDbDataAdapter("Courier_Buscar_Plantas   @Codigo=0, @Orden='" & Replace(_BOrden, "'", "''") & "', @Forma='" & Replace(_BForma, "'", "''") & "', @Buscar='" & Replace(_BBuscarTXT, "'", "''") & "', @Vigencia='" & Replace(_BVigencia, "'", "''") & "'", _Conn)
            da.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            '
            da.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            If Cnn IsNot Nothing Then Cnn.CerrarConexion(_Conn)
        End Try
    End Sub

    ''' <summary>
    ''' Validates every required field first; on failure the joined messages are thrown and nothing
    ''' is written. On success the serialized DTO goes to Courier_Actualiza_Plantas. Errors reported
    ''' by getError or thrown by Execute are wrapped with the generic message and an HTML line
    ''' break.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() = True Then
            Try
                Dim Cnn As New Conection.Conexion
                Dim varTexto As String = Conection.Serializar.SerializeObjeto(Of dtoPlantas)(_DTO)
                Cnn.Execute("Courier_Actualiza_Plantas ", "'" & Replace(varTexto, "'", "''") & "'", _strConexion)
                If Cnn.getError <> "" Then
                    Throw New Exception(Cnn.getError)
                End If
            Catch ex As Exception
                Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
            End Try
        Else
            Throw New Exception(_Error)
        End If
    End Sub

    ''' <summary>
    ''' Checks code, RUT, name, abbreviation, address, comuna and ciudad, appending one line for
    ''' each missing value. Numeric fields count as missing when zero and text fields when empty.
    ''' PLAT_DV, the commission fields and vigencia are not checked.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""
        '

        If _DTO.PLAT_CODIGO = 0 Then
            _Error &= "- Debe ingresar código valido (numerico de tres digitos enteros entr 001 y 999 inclusive)." & vbCrLf
        End If
        '
        If _DTO.PLAT_RUT = 0 Then
            _Error &= "- Debe ingresar Rut Planta" & vbCrLf
        End If
        '
        If _DTO.PLAT_NOMBRE = "" Then
            _Error &= "- Debe ingresar Nombre Planta" & vbCrLf
        End If
        '
        If _DTO.PLAT_ABREVIACION = "" Then
            _Error &= "- Debe ingresar Abreviacion" & vbCrLf
        End If

        If _DTO.PLAT_DIRECCIOM = "" Then
            _Error &= "- Debe ingresar Direccion Planta" & vbCrLf
        End If

        If _DTO.PLAT_COMUNA = 0 Then
            _Error &= "- Debe ingresar Comuna" & vbCrLf
        End If

        If _DTO.PLAT_CIUDAD = 0 Then
            _Error &= "- Debe ingresar Ciudad" & vbCrLf
        End If

        '
        If _Error = "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A zero code is rejected before connecting. Otherwise the full serialized DTO, not just the
    ''' code, is sent to Courier_Elimina_Plantas.
    ''' </summary>
    Public Sub Eliminar()
        Try
            If _DTO.PLAT_CODIGO = 0 Then
                Throw New Exception("- Debe ingresar el código valido (numerico de tres digitos enteros entr 001 y 999 inclusive)." & vbCrLf)
            End If
            '
            Dim Cnn As New Conection.Conexion
            Dim varTexto As String = Conection.Serializar.SerializeObjeto(Of dtoPlantas)(_DTO)
            Cnn.Execute("Courier_Elimina_Plantas", "'" & Replace(varTexto, "'", "''") & "'", _strConexion)
            If Cnn.getError <> "" Then
                Throw New Exception(Cnn.getError)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Binds a CheckedListBox to the plants, showing PLAT_NOMBRE and using PLAT_ID as the value.
    ''' Order, direction and text are reset to defaults, overwriting what a caller set for
    ''' BuscarMasivo.
    ''' </summary>
    Sub Llenar_chekedLisBoxPlantas(ByRef cbo As System.Windows.Forms.CheckedListBox, ByRef ds As DataSet, Optional ByVal AgregaVacio As Boolean = False)
        Dim Cnn As Conection.Conexion = Nothing
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '----------------------------------------------------------------------------------
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            '
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            '
            Cnn = New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            ' Vigencia is fixed at '1' instead of taken from _BVigencia, so this list ignores
            ' BuscarVigencia.
            da = New OleDb.OleDbDataAdapter("Courier_Buscar_Plantas   @Codigo=0, @Orden='" & Replace(_BOrden, "'", "''") & "', @Forma='" & Replace(_BForma, "'", "''") & "', @Buscar='" & Replace(_BBuscarTXT, "'", "''") & "', @Vigencia='1'", _Conn)
            da.Fill(ds)
            ' With no rows, the box is left unbound and empty.
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "PLAT_NOMBRE"
                cbo.ValueMember = "PLAT_ID"
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            ' Closes the connection whether binding succeeded or threw. The bound table stays in
            ' the caller's ds.
            If Cnn IsNot Nothing Then Cnn.CerrarConexion(_Conn)
        End Try
    End Sub
End Class
