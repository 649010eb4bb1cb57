''' <summary>
''' Maintenance for banks. The DTO and the search fields stay on the instance between calls, so
''' each method works on whatever an earlier call or the caller left there.
''' </summary>
Public Class Bancos

    ''' <summary>
    ''' Holds the bank being searched, saved or deleted. Buscar overwrites its fields in place, and
    ''' the DTO property can replace it entirely.
    ''' </summary>
    Private _DTO As New dtoBancos
    '----------------------------------------------------
    ' Parámetros de búsqueda
    Private _BOrden As String = "A"    ' Campo de orden en la búsqueda
    Private _BForma As String = "A"    ' Forma del Orden (Ascendente o Descendente)
    Private _BVigencia As String = ""    ' Estado Vigencia del registro
    Private _BBuscarTXT As String = ""    ' Buscar string de caracteres
    '----------------------------------------------------
    Private _Error As String = Nothing
    ''' <summary>
    ''' Buscar and BuscarMasivo set this from whether the query returned rows. It stays False until
    ''' either one runs and keeps its value if they throw.
    ''' </summary>
    Private _Existe As Boolean = False
    '
    Private _strConexion As String = Nothing
    Private _Conn As OleDb.OleDbConnection = Nothing

    ''' <summary>
    ''' Holds the result of the last Buscar or BuscarMasivo. It is cleared at the start of each, so
    ''' a list from BuscarMasivo is replaced by the result of a later Buscar.
    ''' </summary>
    Public dsDataSet As New DataSet

    Public Property DTO() As dtoBancos
        Get
            Return _DTO
        End Get
        Set(value As dtoBancos)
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

    Public Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal value As String)
            _BBuscarTXT = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up one bank by the code in the DTO and copies the description, abbreviation and status
    ''' from the first returned row into that same DTO.
    ''' </summary>
    Public Sub Buscar()
        Dim Cnn As Conection.Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '---------------------------------------------------------------------------------------
        Try
            ' An empty code means no code is set. Buscar also empties the code on a miss.
            If _DTO.BANC_CODIGO = "" Then
                Throw New Exception("- Debe ingresar el código del Banco (numerico entero entre 1 y 999 inclusive)." & vbCrLf)
            End If
            '
            dsDataSet.Clear()
            '
            Cnn = New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            '
            da = New OleDb.OleDbDataAdapter("Courier_Buscar_Bancos  @Codigo=?", _Conn)
            da.SelectCommand.Parameters.AddWithValue("@Codigo", _DTO.BANC_CODIGO)
            da.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                ' Each named column must be in the result, and its value is converted implicitly
                ' to the type of the DTO field. A failure here ends in the catch below, with
                ' earlier fields already overwritten.
                _DTO.BANC_DESCRIPCION = dsDataSet.Tables(0).Rows(0).Item("BANC_DESCRIPCION")
                _DTO.BANC_ABREVIACION = dsDataSet.Tables(0).Rows(0).Item("BANC_ABREVIACION")
                _DTO.BANC_VIGENCIA = dsDataSet.Tables(0).Rows(0).Item("BANC_VIGENCIA")
                _Existe = True
            Else
                ' After a miss, Existe is False and a second Buscar throws the missing-code error.
                ' Grabar would also fail validation until the fields are set again.
                _DTO.BANC_CODIGO = ""
                _DTO.BANC_DESCRIPCION = ""
                _DTO.BANC_ABREVIACION = ""
                _DTO.BANC_VIGENCIA = 0
                _Existe = False
            End If
            '
            Cnn.CerrarConexion(_Conn)
            da.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the banks that match the search fields into dsDataSet, sending the code as an empty
    ''' literal, and sets Existe from whether any row came back.
    ''' </summary>
    Public Sub BuscarMasivo()
        Dim Cnn As Conection.Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '----------------------------------------------------------------------------------
        Try
            dsDataSet.Clear()
            Cnn = New Conection.Conexion
            Cnn.Str_Conexion = _strConexion
            _Conn = Cnn.AbrirConexion
            ' An empty code asks the procedure for a list filtered by the search fields. OLE DB
            ' binds the "?" markers by position, so the AddWithValue calls keep this order.
            da = New OleDb.OleDbDataAdapter("Courier_Buscar_Bancos   @Codigo='', @Orden=?, @Forma=?, @Buscar=?, @Vigencia=?", _Conn)
            ' If(x, "") sends an empty string when a field is Nothing, which the BuscarTXT setter
            ' lets a caller cause.
            da.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            da.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            da.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            da.SelectCommand.Parameters.AddWithValue("@Vigencia", If(_BVigencia, ""))
            da.Fill(dsDataSet)
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            '
            Cnn.CerrarConexion(_Conn)
            da.Dispose()
            dsDataSet.Dispose()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the DTO only after Validar_Datos passes. Otherwise it throws with every validation
    ''' message joined together.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() = True Then
            Try
                Dim Cnn As New Conection.Conexion
                ' The whole DTO goes to the procedure as one serialized text argument, quoted and
                ' with its single quotes doubled.
                Dim varTexto As String = Conection.Serializar.SerializeObjeto(Of dtoBancos)(_DTO)
                Cnn.Execute("Courier_Actualiza_Bancos ", "'" & Replace(varTexto, "'", "''") & "'", _strConexion)
                If Cnn.getError <> "" Then
                    Throw New Exception(Cnn.getError)
                End If
            Catch ex As Exception
                ' Both thrown failures and getError failures get the same fixed message, with an
                ' HTML BR tag before the detail.
                Throw New Exception("Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message)
            End Try
        Else
            ' For example, with an empty code and an empty description the message has two lines,
            ' one per missing field, each ending in vbCrLf.
            Throw New Exception(_Error)
        End If
    End Sub

    ''' <summary>
    ''' Checks every required field instead of stopping at the first, appending one line for each
    ''' empty code, description or abbreviation. It returns True only when none were empty.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""
        '
        If _DTO.BANC_CODIGO = "" Then
            _Error &= "- Debe ingresar código valido (numerico entero entre 1 y 999 inclusive)." & vbCrLf
        End If
        '
        If _DTO.BANC_DESCRIPCION = "" Then
            _Error &= "- Debe ingresar descripción" & vbCrLf
        End If
        '
        If _DTO.BANC_ABREVIACION = "" Then
            _Error &= "- Debe ingresar abreviación" & vbCrLf
        End If
        '
        If _Error = "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deletes the bank in the DTO. Only the code is checked, but the whole serialized DTO is sent
    ''' to the procedure, quoted with its single quotes doubled.
    ''' </summary>
    Public Sub Eliminar()
        Try
            If _DTO.BANC_CODIGO = "" Then
                Throw New Exception("- Debe ingresar el código valido (numerico entero entre 1 y 999 inclusive)." & vbCrLf)
            End If
            '
            Dim Cnn As New Conection.Conexion
            Dim varTexto As String = Conection.Serializar.SerializeObjeto(Of dtoBancos)(_DTO)
            Cnn.Execute("Courier_Elimina_Bancos", "'" & Replace(varTexto, "'", "''") & "'", _strConexion)
            If Cnn.getError <> "" Then
                Throw New Exception(Cnn.getError)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a grid combo column with banks. The caller owns ds and gets it back filled. Its
    ''' previous rows are cleared.
    ''' </summary>
    Sub Llenar_cboDGVBancos(ByRef cbo As System.Windows.Forms.DataGridViewComboBoxColumn, ByRef ds As DataSet, Optional ByVal AgregaVacio As Boolean = False)
        Dim Cnn As Conection.Conexion
        Dim da As System.Data.OleDb.OleDbDataAdapter
        '----------------------------------------------------------------------------------
        Try
            ' The sort and search text go back to their defaults so an earlier BuscarMasivo search
            ' does not narrow the list. The status filter is kept as it is.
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
            da = New OleDb.OleDbDataAdapter("Courier_Buscar_Bancos   @Codigo='', @Orden=?, @Forma=?, @Buscar=?, @Vigencia=?", _Conn)
            da.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            da.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            da.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            da.SelectCommand.Parameters.AddWithValue("@Vigencia", If(_BVigencia, ""))
            da.Fill(ds)
            Cnn.CerrarConexion(_Conn)
            ' The empty choice goes last with ID 0.
            If AgregaVacio = True Then
                ' The table must have BANC_DESCRIPCION and BANC_ID columns. The other columns of
                ' the added row are left at their defaults.
                Dim row As DataRow = ds.Tables(0).NewRow()
                row.Item("BANC_DESCRIPCION") = "-- vacio --"
                row.Item("BANC_ID") = 0
                ds.Tables(0).Rows.Add(row)
            End If
            ' With no rows and no empty choice, DataSource stays Nothing and the column shows no
            ' items.
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "BANC_DESCRIPCION"
                cbo.ValueMember = "BANC_ID"
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
End Class
