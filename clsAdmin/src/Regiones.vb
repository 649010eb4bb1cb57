' Regiones holds one region's fields and the filters for searching regions, and reaches the
' database through a Conexion built from strConexion, so strConexion must be set before any method
' that queries. Buscar loads a single region by IDRegion into Descripcion, Nombre and Capital.
' BuscarMasivo fills the shared dsDataSet with a filtered list, which the combo-box fillers then
' bind or copy. Grabar and Eliminar run stored procedures that report through an output string.
' Failures are mostly caught and stored as text in msgError rather than raised, and Existe tells
' whether the last search returned rows.
Imports Conection

Public Class Regiones
    ''' <summary>
    ''' As an Integer, Nothing here is 0, and Buscar, Validar_Datos and Eliminar all treat 0 as "no
    ''' code entered".
    ''' </summary>
    Private _IDRegion As Integer = Nothing
    Private _Descripcion As String = Nothing
    Private _Nombre As String = Nothing
    Private _Capital As String = Nothing
    Private _BOrden As String = "A"
    Private _BForma As String = "A"
    Private _BVigencia As String = ""
    Private _BBuscarTXT As String = ""

    ''' <summary>
    ''' Set to True only when the last Buscar or BuscarMasivo got at least one row; if a search
    ''' throws, the previous value stays.
    ''' </summary>
    Private _Existe As Boolean = False
    ''' <summary>
    ''' An empty or Nothing value means the last operation succeeded; callers read it through
    ''' msgError after each call.
    ''' </summary>
    Private _Error As String = Nothing
    Private _strConexion As String = Nothing

    ''' <summary>
    ''' Keeps the connection opened by the latest search so the same object can be handed back to
    ''' Conexion.CerrarConexion.
    ''' </summary>
    Private _Conn As OleDb.OleDbConnection = Nothing

    ''' <summary>
    ''' Public result holder: list searches leave their rows in Tables(0), which the combo fillers
    ''' bind or read.
    ''' </summary>
    Public dsDataSet As New DataSet

#Region "Propiedades a Leer (ReadOnly)"
    Public Property strConexion() As String
        Get
            Return (_strConexion)
        End Get
        Set(ByVal Value As String)
            _strConexion = Value
        End Set
    End Property
    Public ReadOnly Property Existe() As Boolean
        Get
            Return (_Existe)
        End Get
    End Property
    Public ReadOnly Property msgError() As String
        Get
            Return (_Error)
        End Get
    End Property
#End Region

#Region "Propiedades de Lectura y Escritura"
    Public Property IDRegion() As Integer
        Get
            Return (_IDRegion)
        End Get
        Set(ByVal Value As Integer)
            _IDRegion = Value
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return (_Descripcion)
        End Get

        Set(ByVal Value As String)
            _Descripcion = Value
        End Set
    End Property
    Public Property Nombre() As String
        Get
            Return (_Nombre)
        End Get

        Set(ByVal Value As String)
            _Nombre = Value
        End Set
    End Property
    Public Property Capital() As String
        Get
            Return (_Capital)
        End Get

        Set(ByVal Value As String)
            _Capital = Value
        End Set
    End Property

    Public Property Orden() As String
        Get
            Return (_BOrden)
        End Get

        Set(ByVal Value As String)
            _BOrden = Value
        End Set
    End Property
    Public Property Forma() As String
        Get
            Return (_BForma)
        End Get

        Set(ByVal Value As String)
            _BForma = Value
        End Set
    End Property
    Public Property BuscarVigencia() As String
        Get
            Return (_BVigencia)
        End Get

        Set(ByVal Value As String)
            _BVigencia = Value
        End Set
    End Property
    Public Property BuscarTXT() As String
        Get
            Return (_BBuscarTXT)
        End Get

        Set(ByVal Value As String)
            _BBuscarTXT = Value
        End Set
    End Property

#End Region

    Public Sub Buscar()
        _Error = ""
        Dim AdaptadorSQL As OleDb.OleDbDataAdapter

        ' An unset IDRegion is 0, and 0 = Nothing is True, so a search without a code stops here
        ' with a message.
        If _IDRegion = Nothing Then
            _Error = "Debe ingresar código de la Región (campo numerico de dos digitos enteros)."
            Exit Sub
        End If

        If Not IsNumeric(_IDRegion) Then
            _Error = "El Código de la Región debe ser un campo numerico de dos digitos."
            Exit Sub
        End If

        Try
            Dim oCnx As New Conexion
            oCnx.Str_Conexion = _strConexion
            _Conn = oCnx.AbrirConexion

            ' The code is appended as text, so IDRegion 5 gives the command "admi_Buscar_Regiones
            ' @IdRegion=5".
            AdaptadorSQL = New OleDb.OleDbDataAdapter("admi_Buscar_Regiones " & " @IdRegion=" & _IDRegion, _Conn)
            ' Clearing first stops Fill from appending this result to rows left by an earlier
            ' search.
            dsDataSet.Clear()
            AdaptadorSQL.Fill(dsDataSet)

            If dsDataSet.Tables(0).Rows.Count > 0 Then
                ' Reads the first row of Tables(0), emptied above before the fill.
                _Descripcion = dsDataSet.Tables(0).Rows(0).Item("REGI_DESCRIPCION")
                _Nombre = dsDataSet.Tables(0).Rows(0).Item("REGI_NOMBRE")
                _Capital = dsDataSet.Tables(0).Rows(0).Item("REGI_CAPITAL")
                _Existe = True
            Else
                ' Blanking the fields means values from a previous region are not mistaken for
                ' this result.
                _Descripcion = ""
                _Nombre = ""
                _Capital = ""
                _Existe = False
            End If

            oCnx.CerrarConexion(_Conn)

            AdaptadorSQL.Dispose()
            dsDataSet.Dispose()

        Catch ex As Exception
            ' Only the message is recorded here, and the region fields and Existe keep whatever
            ' they held before.
            _Error = ex.Message
        End Try

    End Sub
    Public Sub BuscarMasivo()
        Dim AdaptadorSQL As OleDb.OleDbDataAdapter

        Try
            Dim oCnx As New Conexion
            oCnx.Str_Conexion = _strConexion
            _Conn = oCnx.AbrirConexion

            AdaptadorSQL = New OleDb.OleDbDataAdapter("admi_Buscar_Regiones " & " @IdRegion=0, " & "@Orden=?, @Forma=?, @Buscar=?, @Nombre=?, @Capital=?", _Conn)
            ' If(x, "") sends an empty string in place of Nothing, so a Nombre or Capital that was
            ' never set still goes to the procedure as "".
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Nombre", If(_Nombre, ""))
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Capital", If(_Capital, ""))
            dsDataSet.Clear()
            AdaptadorSQL.Fill(dsDataSet)

            ' Only Existe is set here; callers read the rows themselves from dsDataSet.Tables(0).
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If

            oCnx.CerrarConexion(_Conn)
            AdaptadorSQL.Dispose()
            dsDataSet.Dispose()

        Catch ex As Exception
            _Error = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Collects every problem instead of stopping at the first, one line each; for example, code 0
    ''' plus an empty Nombre gives two lines. In VB, a Nothing string compares equal to "", so unset
    ''' text fields also fail.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""

        If _IDRegion = Nothing Then
            _Error &= "- Debe ingresar el Código de la Región (numerico de dos dgitos enteros distinto de cero)." & vbCrLf
        End If
        If _Descripcion = "" Then
            _Error &= "- Debe ingresar la Descripción de la Región" & vbCrLf
        End If
        If _Nombre = "" Then
            _Error &= "- Debe ingresar el Nombre de la Región" & vbCrLf
        End If
        If _Capital = "" Then
            _Error &= "- Debe ingresar la Capital de la Región" & vbCrLf
        End If

        If _Error = "" Then Return (True)

        Return (False)
    End Function
    ''' <summary>
    ''' Saves the region through admi_Actualiza_Region only when Validar_Datos passes; otherwise
    ''' msgError already holds the list of missing fields and nothing is sent.
    ''' </summary>
    Public Sub Grabar()
        If Validar_Datos() Then
            Try
                Dim cmd As OleDb.OleDbCommand
                Dim cnx As Conexion = New Conexion

                cmd = New OleDb.OleDbCommand
                cnx.Str_Conexion = _strConexion

                cmd.Connection = cnx.AbrirConexion

                ' The command is built only on a successful connection; otherwise the text from
                ' Conexion's getError becomes msgError.
                If cnx.Conexion_Exitosa Then

                    Try
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.CommandText = "admi_Actualiza_Region" '<- nombre del s.p.

                        ' OleDb passes stored-procedure parameters by position, so this order has
                        ' to match the procedure's own parameter list.
                        cmd.Parameters.Add("@CODIGO", OleDb.OleDbType.Integer, 4).Value = _IDRegion
                        cmd.Parameters.Add("@DESCRIPCION", OleDb.OleDbType.VarChar, 30).Value = _Descripcion
                        cmd.Parameters.Add("@Nombre", OleDb.OleDbType.VarChar, 45).Value = _Nombre
                        cmd.Parameters.Add("@Capital", OleDb.OleDbType.VarChar, 30).Value = _Capital

                        ' The procedure writes its result into this output parameter, which is
                        ' read back after ExecuteNonQuery.
                        cmd.Parameters.Add("@STR_ERROR", OleDb.OleDbType.VarChar, 255).Direction = ParameterDirection.Output

                        cmd.ExecuteNonQuery()

                        ' "OK" means success; any other text from the procedure is shown to the
                        ' caller as msgError.
                        If cmd.Parameters("@STR_ERROR").Value <> "OK" Then
                            _Error = cmd.Parameters("@STR_ERROR").Value
                        End If

                    Catch ex As Exception
                        _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message
                    Finally
                        cnx.CerrarConexion(cmd.Connection)
                        cmd.Dispose()
                    End Try

                Else
                    _Error = cnx.getError
                End If

            Catch ex As Exception
                ' Reached for failures outside the inner block, such as creating the Conexion or
                ' opening the connection.
                _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Deletes the region through admi_Elimina_Region. It applies the same code-0 check as Buscar
    ''' and the same "OK" convention as Grabar.
    ''' </summary>
    Public Sub Eliminar()
        _Error = ""
        If _IDRegion = Nothing Then
            _Error = "Debe ingresar código de la Región (campo numerico de dos digitos enteros)."
            Exit Sub
        End If

        Dim cnx As Conexion = New Conexion
        Dim cmd As New OleDb.OleDbCommand

        Try
            cnx.Str_Conexion = _strConexion
            cmd.Connection = cnx.AbrirConexion

            If cnx.Conexion_Exitosa Then
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "admi_Elimina_Region" '<- nombre del s.p.
                cmd.Parameters.Add("@Codigo", OleDb.OleDbType.Integer, 4).Value = _IDRegion
                cmd.Parameters.Add("@STR_ERROR", OleDb.OleDbType.VarChar, 255).Direction = ParameterDirection.Output

                cmd.ExecuteNonQuery()

                If cmd.Parameters("@STR_ERROR").Value <> "OK" Then
                    _Error = cmd.Parameters("@STR_ERROR").Value
                End If
            Else
                _Error = cnx.getError
            End If

        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message
        Finally
            ' Also runs when the connection failed, passing whatever connection AbrirConexion
            ' returned.
            cnx.CerrarConexion(cmd.Connection)
            cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Resets every filter, including Nombre and Capital, so values set on this object beforehand
    ''' are overwritten. It then binds the full list to a web drop-down.
    ''' </summary>
    Public Sub Llenar_cboRegion(ByVal cbo As System.Web.UI.WebControls.DropDownList)

        Try

            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            _Nombre = ""
            _Capital = ""
            BuscarMasivo()

            cbo.DataSource = dsDataSet.Tables(0)
            cbo.DataTextField = "REGI_DESCRIPCION"
            cbo.DataValueField = "REGI_ID_REGION"
            cbo.DataBind()
            ' The placeholder gets value 0, matching the rule that code 0 means no region.
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items(0).Value = 0

        Catch ex As Exception
            _Error = ex.Message
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Fills a WinForms combo with plain strings instead of binding. Each item is the description,
    ''' 200 spaces, "|" and the ID (for example "Norte", spaces, then "|3"), so the ID must be split
    ''' off after the last "|".
    ''' </summary>
    Public Sub Llenar_cboRegionWinForms(ByRef cbo As System.Windows.Forms.ComboBox)

        Try

            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            _Nombre = ""
            _Capital = ""

            cbo.Items.Clear()
            dsDataSet.Clear()

            BuscarMasivo()

            If dsDataSet.Tables(0).Rows.Count > 0 Then
                For i As Integer = 0 To dsDataSet.Tables(0).Rows.Count - 1
                    cbo.Items.Add(dsDataSet.Tables(0).Rows(i).Item("REGI_DESCRIPCION") & Space(200) & "|" & dsDataSet.Tables(0).Rows(i).Item("REGI_ID_REGION"))
                Next i
            End If

        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Binds dsDataSet.Tables(0) directly, so a later search on this object refreshes what the
    ''' combo shows. When no rows come back, the combo is left empty and unbound.
    ''' </summary>
    Public Sub Llenar_cboRegionWForms(ByRef cbo As System.Windows.Forms.ComboBox)

        Try

            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            _Nombre = ""
            _Capital = ""

            ' A bound combo's Items cannot be cleared, so the DataSource is detached first.
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            dsDataSet.Clear()

            BuscarMasivo()

            If dsDataSet.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = dsDataSet.Tables(0)
                cbo.DisplayMember = "REGI_DESCRIPCION"
                cbo.ValueMember = "REGI_ID_REGION"
            End If

        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same list query as BuscarMasivo but fills the caller's DataSet, which keeps the
    ''' combo's data apart from later searches on this object. The placeholders keep the same
    ''' positional order.
    ''' </summary>
    Public Sub Llenar_cboRegionWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByRef ds As DataSet)
        Try

            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            _Nombre = ""
            _Capital = ""

            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ' Clear empties the rows but keeps the tables, so Fill puts the new list back into
            ' Tables(0).
            ds.Clear()

            Dim AdaptadorSQL As OleDb.OleDbDataAdapter

            Dim oCnx As New Conexion
            oCnx.Str_Conexion = _strConexion
            _Conn = oCnx.AbrirConexion

            AdaptadorSQL = New OleDb.OleDbDataAdapter("admi_Buscar_Regiones " & " @IdRegion=0, " & "@Orden=?, @Forma=?, @Buscar=?, @Nombre=?, @Capital=?", _Conn)
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Nombre", If(_Nombre, ""))
            AdaptadorSQL.SelectCommand.Parameters.AddWithValue("@Capital", If(_Capital, ""))
            AdaptadorSQL.Fill(ds)
            oCnx.CerrarConexion(_Conn)

            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "REGI_DESCRIPCION"
                cbo.ValueMember = "REGI_ID_REGION"
            End If

        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try

    End Sub

End Class
