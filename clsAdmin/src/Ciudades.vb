' Looks up and maintains city records, keyed by a country code and a numeric city code, through
' OleDb calls to stored procedures over connections opened by Conection.Conexion. Callers set
' strConexion and the key properties, call Buscar, Grabar or Eliminar, then read Existe,
' Descripcion and msgError; most methods put failures into msgError instead of raising them.
' BuscarMasivo leaves its rows in the public dsDataset, and several Llenar_ helpers bind those
' rows to a Web DropDownList or a Windows Forms ComboBox. Every method works on the same instance
' fields, so the helpers overwrite the search settings and sometimes the country code.
Imports System.Data.OleDb
Public Class Ciudades

    ''' <summary>
    ''' Checks written as _IDPais = "" catch both Nothing and an empty string, because VB string
    ''' comparison treats Nothing as empty.
    ''' </summary>
    Dim _IDPais As String = Nothing
    ''' <summary>
    ''' This field is an Integer, so Nothing here means 0, and each check written as _IDCiudad =
    ''' Nothing rejects a city code of 0.
    ''' </summary>
    Dim _IDCiudad As Integer = Nothing
    Dim _Descripcion As String = Nothing
    Dim _DescripcionPais As String = Nothing
    Dim _BOrden As String = "A"
    Dim _BForma As String = "A"
    Dim _BBuscarTXT As String = ""
    ''' <summary>
    ''' Only Buscar and BuscarMasivo set this, after a fill that succeeds; when an exception occurs
    ''' it keeps the value from the previous call.
    ''' </summary>
    Dim _Existe As Boolean = False
    Dim _Error As String = Nothing
    Dim _strConexion As String = Nothing
    Dim _Conn As OleDbConnection = Nothing
    ''' <summary>
    ''' BuscarMasivo fills this dataset and the Llenar_ helpers bind to its Tables(0); it is cleared
    ''' before each fill.
    ''' </summary>
    Public dsDataset As New DataSet()

    Public Property strConexion() As String
        Get
            Return (_strConexion)
        End Get
        Set(ByVal Valor As String)
            _strConexion = Valor
        End Set
    End Property
    ReadOnly Property Existe() As Boolean
        Get
            Return (_Existe)
        End Get
    End Property
    ReadOnly Property msgError() As String
        Get
            Return (_Error)
        End Get
    End Property

    Public Property IDPais() As String
        Get
            Return (_IDPais)
        End Get
        Set(ByVal Valor As String)
            _IDPais = Valor
        End Set
    End Property
    Public Property IDCiudad() As Integer
        Get
            Return (_IDCiudad)
        End Get
        Set(ByVal Valor As Integer)
            _IDCiudad = Valor
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return (_Descripcion)
        End Get
        Set(ByVal Valor As String)
            _Descripcion = Valor
        End Set
    End Property
    Public Property Orden() As String
        Get
            Return (_BOrden)
        End Get
        Set(ByVal Valor As String)
            _BOrden = Valor
        End Set
    End Property
    Public Property Forma() As String
        Get
            Return (_BForma)
        End Get
        Set(ByVal Valor As String)
            _BForma = Valor
        End Set
    End Property
    Public Property BuscarTXT() As String
        Get
            Return (_BBuscarTXT)
        End Get
        Set(ByVal Valor As String)
            _BBuscarTXT = Valor
        End Set
    End Property

    ''' <summary>
    ''' Clears _Error and _Descripcion first, so a rejected or empty lookup leaves no stale
    ''' description; for example, a city code of 0 stops at the second check with no database call.
    ''' </summary>
    Public Sub Buscar()
        Dim cnn As Conection.Conexion
        Dim dao As OleDbDataAdapter
        _Error = ""
        _Descripcion = ""

        If _IDPais = "" Then
            _Error = "Debe ingresar código del País."
            Exit Sub
        End If
        If _IDCiudad = Nothing Then
            _Error = "Debe ingresar código de Ciudad (campo numerico de dos digitos enteros)."
            Exit Sub
        End If

        Try
            cnn = New Conection.Conexion
            cnn.Str_Conexion = _strConexion
            _Conn = cnn.AbrirConexion()

            ' The command text uses positional ? markers, and OleDb binds parameters by order, not
            ' by name, so the AddWithValue calls must follow the marker order; If(_IDPais, "")
            ' sends an empty string in place of Nothing.
            dao = New OleDbDataAdapter("admi_Buscar_Ciudades  @IdPais=?, @IdCiudad=?", _Conn)
            dao.SelectCommand.Parameters.AddWithValue("@IdPais", If(_IDPais, ""))
            dao.SelectCommand.Parameters.AddWithValue("@IdCiudad", _IDCiudad)
            dsDataset.Clear()
            dao.Fill(dsDataset)
            ' Only the first returned row is read, for both the city and the country description.
            If dsDataset.Tables(0).Rows.Count > 0 Then
                _Descripcion = dsDataset.Tables(0).Rows(0)("ciud_descripcion")
                _DescripcionPais = dsDataset.Tables(0).Rows(0)("Pais_descripcion")
                _Existe = True
            Else
                _Existe = False
            End If
            cnn.CerrarConexion(_Conn)
            dao.Dispose()
            dsDataset.Dispose()
        Catch ex As Exception
            _Error = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Runs the list search with all five criteria and leaves the rows in dsDataset. It does no
    ''' validation, so an empty country or a city code of 0 is sent as it is and left for the
    ''' procedure to interpret.
    ''' </summary>
    Public Sub BuscarMasivo()
        Dim cnn As Conection.Conexion
        Dim dao As OleDbDataAdapter
        _Error = ""

        Try
            cnn = New Conection.Conexion
            cnn.Str_Conexion = _strConexion
            _Conn = cnn.AbrirConexion()

            ' Five markers bound in order: country, city, order, direction, search text.
            dao = New OleDbDataAdapter("admi_Buscar_Ciudades  @IdPais=?, @IdCiudad=?, @Orden=?, @Forma=?, @Buscar=?", _Conn)
            dao.SelectCommand.Parameters.AddWithValue("@IdPais", If(_IDPais, ""))
            dao.SelectCommand.Parameters.AddWithValue("@IdCiudad", _IDCiudad)
            dao.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            dao.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            dao.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            ' Fill adds rows to what the dataset already holds, so clearing it first keeps one
            ' call's results from piling onto the last.
            dsDataset.Clear()
            dao.Fill(dsDataset)
            If dsDataset.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            cnn.CerrarConexion(_Conn)
            dao.Dispose()
            dsDataset.Dispose()
        Catch ex As Exception
            _Error = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Collects every failed check into _Error, one per line ending in vbCrLf, and returns True
    ''' only when none failed; a missing country and a missing description give a two-line message
    ''' and False.
    ''' </summary>
    Private Function Validar_Datos() As Boolean
        _Error = ""
        If _IDPais = "" Then
            _Error = _Error & "- Debe ingresar el Código del País." & vbCrLf
        End If
        If _IDCiudad = Nothing Then
            _Error = _Error & "- Debe ingresar el Código de la Ciudad (numerico de dos dgitos enteros distinto de cero)." & vbCrLf
        End If
        If _Descripcion = "" Then
            _Error = _Error & "- Debe ingresar la Descripción del País" & vbCrLf
        End If
        If _Error = "" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Saves the city through admi_Actualiza_Ciudad. When Validar_Datos fails, _Error already holds
    ''' its messages and nothing is sent.
    ''' </summary>
    Public Sub Grabar()
        Dim cmd As OleDbCommand
        Dim cnn As Conection.Conexion
        If Not Validar_Datos() Then
            Exit Sub
        End If

        Try
            cnn = New Conection.Conexion
            cmd = New OleDbCommand
            cnn.Str_Conexion = _strConexion
            cmd.Connection = cnn.AbrirConexion()
            ' When the connection did not open, the error text reported by Conexion becomes
            ' msgError.
            If cnn.Conexion_Exitosa Then
                Try
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.CommandText = "admi_Actualiza_Ciudad"

                    cmd.Parameters.Add("@id_Pais", OleDbType.VarChar, 2).Value = _IDPais
                    cmd.Parameters.Add("@id_Ciudad", OleDbType.Integer, 4).Value = _IDCiudad
                    cmd.Parameters.Add("@Descripcion", OleDbType.VarChar, 35).Value = _Descripcion

                    ' The procedure reports its outcome in this output parameter; any text other
                    ' than "OK" is copied into msgError.
                    cmd.Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output

                    cmd.ExecuteNonQuery()

                    If cmd.Parameters("@STR_ERROR").Value <> "OK" Then
                        _Error = cmd.Parameters("@STR_ERROR").Value
                    End If
                Catch ex As Exception
                    _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message
                Finally
                    cnn.CerrarConexion(cmd.Connection)
                    cmd.Dispose()
                End Try
            Else
                _Error = cnn.getError
            End If
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the city through admi_Elimina_Ciudad, after the same key checks as Buscar.
    ''' </summary>
    Public Sub Eliminar()
        Dim cmd As OleDbCommand
        Dim cnn As Conection.Conexion
        _Error = ""
        If _IDPais = "" Then
            _Error = "Debe ingresar código del País."
            Exit Sub
        End If
        If _IDCiudad = Nothing Then
            _Error = "Debe ingresar código de la Ciudad (campo numerico de dos digitos enteros)."
            Exit Sub
        End If

        ' Created before the Try so the Finally block can always close and dispose them.
        cnn = New Conection.Conexion
        cmd = New OleDbCommand
        Try
            cnn.Str_Conexion = _strConexion
            cmd.Connection = cnn.AbrirConexion()
            If cnn.Conexion_Exitosa Then
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "admi_Elimina_Ciudad"

                cmd.Parameters.Add("@id_Pais", OleDbType.VarChar, 2).Value = _IDPais
                cmd.Parameters.Add("@id_Ciudad", OleDbType.Integer, 4).Value = _IDCiudad

                cmd.Parameters.Add("@STR_ERROR", OleDbType.VarChar, 255).Direction = ParameterDirection.Output

                cmd.ExecuteNonQuery()

                If cmd.Parameters("@STR_ERROR").Value <> "OK" Then
                    _Error = cmd.Parameters("@STR_ERROR").Value
                End If
            Else
                _Error = cnn.getError
            End If
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message
        Finally
            cnn.CerrarConexion(cmd.Connection)
            cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Binds the cities of one country to a Web DropDownList, showing the description and using the
    ''' city code as the value.
    ''' </summary>
    Public Sub Llenar_cboCiudad(ByRef cbo As System.Web.UI.WebControls.DropDownList, ByVal ID_Pais As String)
        Try
            Me._BOrden = "A"
            Me._BForma = "A"
            Me._BBuscarTXT = ""
            Me._IDPais = ID_Pais
            Me.BuscarMasivo()
            cbo.DataSource = dsDataset.Tables(0)
            cbo.DataTextField = "CIUD_DESCRIPCION"
            cbo.DataValueField = "CIUD_ID_CIUDAD"
            cbo.DataBind()
        Catch
        Finally
            ' Runs even when binding failed. It sets the country code to the string "0" and puts a
            ' "-- vacio --" entry with value 0 at index 0.
            Me._IDPais = 0
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items(0).Value = 0
        End Try
    End Sub
    Public Sub Llenar_cboCiudadWeb(ByRef cbo As System.Web.UI.WebControls.DropDownList, ByVal ID_Pais As String, ByRef ds As DataSet, Optional ByVal Todos As String = "")
        Try
            Me._BOrden = "A"
            Me._BForma = "A"
            Me._BBuscarTXT = ""
            Me._IDPais = ID_Pais
            Me.BuscarMasivo()
            cbo.DataSource = dsDataset.Tables(0)
            cbo.DataTextField = "CIUD_DESCRIPCION"
            cbo.DataValueField = "CIUD_ID_CIUDAD"
            cbo.DataBind()
        Catch
        Finally
            If Todos = "T" Then
                cbo.Items.Insert(0, "Todos")
                cbo.Items(0).Value = ""
            Else
                cbo.Items.Insert(0, "-- vacio --")
                cbo.Items(0).Value = ""
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills a Windows Forms ComboBox with one country's cities, then restores the country code
    ''' held before the call.
    ''' </summary>
    Public Sub Llenar_cboCiudadWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByVal IDPais As String)
        Dim Pais_Save As String
        Try
            Pais_Save = _IDPais
            _IDPais = IDPais
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            ' The DataSource is cleared first, because a ComboBox does not allow its Items to be
            ' changed while it is data-bound.
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            dsDataset.Clear()
            Me.BuscarMasivo()
            _IDPais = Pais_Save
            ' When no rows come back the combo stays empty and unbound.
            If dsDataset.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = dsDataset.Tables(0)
                cbo.DisplayMember = "CIUD_DESCRIPCION"
                cbo.ValueMember = "CIUD_ID_CIUDAD"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Does the same query as BuscarMasivo but fills the dataset the caller passes in, so the
    ''' shared dsDataset is left untouched.
    ''' </summary>
    Public Sub Llenar_cboCiudadWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByVal IDPais As String, ByRef ds As DataSet)
        Dim cnn As Conection.Conexion
        Dim dao As OleDbDataAdapter
        Dim Pais_Save As String
        Try
            Pais_Save = _IDPais
            _IDPais = IDPais
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            cnn = New Conection.Conexion
            cnn.Str_Conexion = _strConexion
            _Conn = cnn.AbrirConexion()
            dao = New OleDbDataAdapter("admi_Buscar_Ciudades  @IdPais=?, @IdCiudad=?, @Orden=?, @Forma=?, @Buscar=?", _Conn)
            dao.SelectCommand.Parameters.AddWithValue("@IdPais", If(_IDPais, ""))
            dao.SelectCommand.Parameters.AddWithValue("@IdCiudad", _IDCiudad)
            dao.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            dao.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            dao.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            ' Restoring the country code before Fill does not change the query: the parameter
            ' already holds the earlier string, and reassigning the field does not alter it.
            _IDPais = Pais_Save
            dao.Fill(ds)
            cnn.CerrarConexion(_Conn)
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "CIUD_DESCRIPCION"
                cbo.ValueMember = "CIUD_ID_CIUDAD"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Uses whatever country code the object already holds, binds the PAIS_PAICIU column as the
    ''' value, then resets the country code to "0".
    ''' </summary>
    Public Sub Llenar_cboCiudadPais(ByRef cbo As System.Web.UI.WebControls.DropDownList)
        Try
            Me._BOrden = "A"
            Me._BForma = "A"
            Me._BBuscarTXT = ""
            Me.BuscarMasivo()
            cbo.DataSource = dsDataset.Tables(0)
            cbo.DataTextField = "CIUD_DESCRIPCION"
            cbo.DataValueField = "PAIS_PAICIU"
            cbo.DataBind()
        Catch
        Finally
            Me._IDPais = 0
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items(0).Value = 0
        End Try
    End Sub

    Public Sub Llenar_cboCiudadPais(ByRef cbo As System.Windows.Forms.ComboBox, ByRef ds As DataSet, Optional ByVal AgregaVacio As Boolean = False)
        Dim cnn As Conection.Conexion
        Dim dao As OleDbDataAdapter
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            cnn = New Conection.Conexion
            cnn.Str_Conexion = _strConexion
            _Conn = cnn.AbrirConexion()
            dao = New OleDbDataAdapter("admi_Buscar_Ciudades @Buscar=?, @Orden=?, @Forma=?", _Conn)
            dao.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            dao.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            dao.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            dao.Fill(ds)
            cnn.CerrarConexion(_Conn)
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "CIUD_DESCRIPCION"
                cbo.ValueMember = "PAIS_PAICIU"
            End If
            ' The blank row goes into the bound table itself, so it appears first in the combo
            ' with "-- vacio --" as its text and no value; it is added even when the table was not
            ' bound.
            If AgregaVacio Then
                ds.Tables(0).Rows.InsertAt(ds.Tables(0).NewRow(), 0)
                ds.Tables(0).Rows(0)(cbo.DisplayMember) = "-- vacio --"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Same as the Pais overload above but binds CIUD_ID as the value. It is chosen over the other
    ''' ComboBox overloads by its DataSet second argument.
    ''' </summary>
    Public Sub Llenar_cboCiudadWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByRef ds As DataSet, Optional ByVal AgregaVacio As Boolean = False)
        Dim cnn As Conection.Conexion
        Dim dao As OleDbDataAdapter
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            cnn = New Conection.Conexion
            cnn.Str_Conexion = _strConexion
            _Conn = cnn.AbrirConexion()
            dao = New OleDbDataAdapter("admi_Buscar_Ciudades @Buscar=?, @Orden=?, @Forma=?", _Conn)
            dao.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            dao.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            dao.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            dao.Fill(ds)
            cnn.CerrarConexion(_Conn)
            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "CIUD_DESCRIPCION"
                cbo.ValueMember = "CIUD_ID"
            End If
            If AgregaVacio Then
                ds.Tables(0).Rows.InsertAt(ds.Tables(0).NewRow(), 0)
                ds.Tables(0).Rows(0)(cbo.DisplayMember) = "-- vacio --"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message
        End Try
    End Sub
End Class
