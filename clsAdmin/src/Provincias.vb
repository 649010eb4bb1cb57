''' <summary>
''' Keeps one province record plus search settings, and runs stored procedures over an OLE DB
''' connection from Conection.Conexion to look up, list, save and delete provinces. Buscar loads
''' Descripcion and Capital for one IDProvincia. BuscarMasivo loads every matching row into the
''' public dsDataSet, and the combo-filling methods bind those rows to web or Windows Forms lists.
''' Grabar and Eliminar send the key fields to update and delete procedures and read a status text
''' back. Results are not returned, so callers read Existe and msgError after each call, and
''' strConexion must be set before any database call.
''' </summary>
Public Class Provincias
    ''' <summary>
    ''' Sent as the region argument of every procedure. A value of 0 fails validation in Grabar, but
    ''' Eliminar and the list queries still send it.
    ''' </summary>
    Private _IDRegion As Integer = 0
    Private _DescRegion As String = Nothing
    Private _IDProvincia As Integer = 0
    Private _Descripcion As String = Nothing
    Private _Nombre As String = Nothing
    Private _Capital As String = Nothing
    Private _BOrden As String = "A"	'A:Ascendente, D:Descendente
    Private _BForma As String = "A"	'A:Alfanumerica, B:Fecha
    Private _BVigencia As String = ""   'Vacio:todos, V:Vigente, N:No Vigente
    Private _BBuscarTXT As String = "" 'valor/s segun forma a buscar
    ''' <summary>
    ''' Only Buscar and BuscarMasivo set this flag, so after any other call it still holds the
    ''' result of the last search.
    ''' </summary>
    Private _Existe As Boolean = False
    ''' <summary>
    ''' Buscar, Eliminar and Validar_Datos reset this to empty text. BuscarMasivo and the combo
    ''' fillers do not, so a message from an earlier call remains until one of those resets it.
    ''' </summary>
    Private _Error As String = Nothing
    Private _strConexion As String = Nothing
    ''' <summary>
    ''' Shared by all query methods: each one reassigns it on open and hands it to CerrarConexion on
    ''' exit.
    ''' </summary>
    Private _Conn As System.Data.OleDb.OleDbConnection = Nothing
    ''' <summary>
    ''' Filled by Buscar and BuscarMasivo and read by the combo fillers. Fill adds rows to the
    ''' existing table, so it must be cleared before each query.
    ''' </summary>
    Public dsDataSet As New System.Data.DataSet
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
    Public ReadOnly Property msgError() As String
        Get
            msgError = _Error
        End Get
    End Property
    Public Property IDRegion() As Integer
        Get
            Return _IDRegion
        End Get
        Set(ByVal Valor As Integer)
            _IDRegion = Valor
        End Set
    End Property
    Public Property DescRegion() As String
        Get
            Return _DescRegion
        End Get
        Set(ByVal Valor As String)
            _DescRegion = Valor
        End Set
    End Property
    Public Property IDProvincia() As Integer
        Get
            Return _IDProvincia
        End Get
        Set(ByVal Valor As Integer)
            _IDProvincia = Valor
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return _Descripcion
        End Get
        Set(ByVal Valor As String)
            _Descripcion = Valor
        End Set
    End Property
    Public Property Nombre() As String
        Get
            Return _Nombre
        End Get
        Set(ByVal Valor As String)
            _Nombre = Valor
        End Set
    End Property
    Public Property Capital() As String
        Get
            Return _Capital
        End Get
        Set(ByVal Valor As String)
            _Capital = Valor
        End Set
    End Property
    Public Property Orden() As String
        Get
            Return _BOrden
        End Get
        Set(ByVal Valor As String)
            _BOrden = Valor
        End Set
    End Property
    Public Property Forma() As String
        Get
            Return _BForma
        End Get
        Set(ByVal Valor As String)
            _BForma = Valor
        End Set
    End Property
    Public Property BuscarVigencia() As String
        Get
            Return _BVigencia
        End Get
        Set(ByVal Valor As String)
            _BVigencia = Valor
        End Set
    End Property
    Public Property BuscarTXT() As String
        Get
            Return _BBuscarTXT
        End Get
        Set(ByVal Valor As String)
            _BBuscarTXT = Valor
        End Set
    End Property
    Public Sub Buscar()
        _Error = ""
        ' A code of 0 means no province was entered, so the method stops before opening any
        ' connection.
        If _IDProvincia = 0 Then
            _Error = "Debe ingresar código de la Provincia (campo numerico de dos digitos enteros)."
            Exit Sub
        End If
        If Not IsNumeric(_IDProvincia) Then
            _Error = "El Código de la Provincia debe ser un campo numerico de dos digitos."
            Exit Sub
        End If
        Dim dc As New Conection.Conexion
        Try

            dc.Str_Conexion = _strConexion
            _Conn = dc.AbrirConexion
            ' Only region and province are sent, so the text filter, order, form and capital
            ' settings have no effect on this lookup.
            Dim DA As New System.Data.OleDb.OleDbDataAdapter("admi_Buscar_Provincias @IdRegion=" & _IDRegion & ", @IdProvincia=" & _IDProvincia, _Conn)

            ' Clearing first leaves Tables(0) with only this lookup's rows, so Rows(0) below is
            ' the province just searched.
            dsDataSet.Clear()
            DA.Fill(dsDataSet)

            ' Only the first returned row is used. A null column value cannot be assigned to a
            ' String, so it would throw and land in the Catch, leaving the error message set.
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Descripcion = dsDataSet.Tables(0).Rows(0).Item("PROV_DESCRIPCION")
                _Capital = dsDataSet.Tables(0).Rows(0).Item("PROV_CAPITAL")
                _Existe = True
            Else
                ' Blanking both fields on a miss keeps values from an earlier lookup from looking
                ' like this province's data.
                _Existe = False
                _Descripcion = ""
                _Capital = ""
            End If
            DA.Dispose()
            dsDataSet.Dispose()

        Catch ex As Exception
            _Error = ex.Message
        Finally
            ' Runs on success and on failure, so the connection opened above is always passed to
            ' CerrarConexion.
            dc.CerrarConexion(_Conn)
        End Try
    End Sub
    Public Sub BuscarMasivo()
        ' No validation here, and _Error is not reset. Any region and text settings are accepted
        ' as they stand.
        Dim dc As New Conection.Conexion
        Try

            dc.Str_Conexion = _strConexion
            _Conn = dc.AbrirConexion
            Dim _strBORDEN As String = _BOrden
            Dim _strBFORMA As String = _BForma
            ' OLE DB binds each ? by position, so the AddWithValue calls below must keep this
            ' order: region, text, order, form, capital. The names given to them are not used for
            ' matching. The province is fixed at 0 so the procedure lists rather than looks up one
            ' row.
            Dim DA As New System.Data.OleDb.OleDbDataAdapter("admi_Buscar_Provincias @IdRegion=?, @idProvincia=0, @Buscar=?, @Orden=?, @Forma=?, @Capital=?", _Conn)
            DA.SelectCommand.Parameters.AddWithValue("@IdRegion", _IDRegion)
            ' If(x, "") replaces Nothing with empty text. For example, _Capital starts as Nothing
            ' and is sent as "".
            DA.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            DA.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            DA.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            DA.SelectCommand.Parameters.AddWithValue("@Capital", If(_Capital, ""))

            ' This method does not clear the dataset, so two calls without a Clear in between
            ' would stack both result sets in Tables(0).
            DA.Fill(dsDataSet)

            If dsDataSet.Tables(0).Rows.Count > 0 Then
                _Existe = True
            Else
                _Existe = False
            End If
            DA.Dispose()
            dsDataSet.Dispose()

        Catch ex As Exception
            _Error = ex.Message
        Finally
            dc.CerrarConexion(_Conn)
        End Try
    End Sub

    Private Function Validar_Datos() As Boolean
        ' Collects every problem before returning, each line starting with "- " and ending in
        ' CrLf. For example, region 0 and an empty capital give two lines and a False result.
        _Error = ""
        If _IDRegion = 0 Then
            _Error = _Error & "- Debe selecionar la Región" & vbCrLf
        End If
        If _IDProvincia = 0 Then
            _Error = _Error & "- Debe ingresar el Código de la Región (numerico de dos dgitos enteros distinto de cero)." & vbCrLf
        End If
        ' In VB a Nothing string compares equal to "", so fields never set also fail this check.
        If _Descripcion = "" Then
            _Error = _Error & "- Debe ingresar la Descripción de la Provincia" & vbCrLf
        End If

        If _Capital = "" Then
            _Error = _Error & "- Debe ingresar la Capital de la Provincia" & vbCrLf
        End If

        If _Error = "" Then
            Validar_Datos = True
        Else
            Validar_Datos = False
        End If
    End Function
    Public Sub Grabar()
        ' When validation fails, the method returns without touching the database, and msgError
        ' holds the list from Validar_Datos.
        If Validar_Datos() Then
            Try
                Dim dc As New Conection.Conexion
                Dim cmd As New System.Data.OleDb.OleDbCommand
                dc.Str_Conexion = _strConexion
                cmd.Connection = dc.AbrirConexion
                ' A failed open is reported through Conexion_Exitosa and getError rather than by
                ' an exception, so both paths are handled.
                If dc.Conexion_Exitosa Then
                    Try
                        ' With OLE DB, stored-procedure parameters are matched by position, so the
                        ' Add order below must follow the procedure's own parameter order.
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.CommandText = "admi_Actualiza_Provincia"
                        cmd.Parameters.Add("@id_Region", OleDb.OleDbType.Integer, 4).Value = _IDRegion
                        cmd.Parameters.Add("@id_Provincia", OleDb.OleDbType.Integer, 4).Value = _IDProvincia
                        cmd.Parameters.Add("@DESCRIPCION", OleDb.OleDbType.VarChar, 30).Value = _Descripcion
                        cmd.Parameters.Add("@Capital", OleDb.OleDbType.VarChar, 30).Value = _Capital
                        ' The procedure writes its status here, up to 255 characters. "OK" means
                        ' success, and any other text becomes the error message.
                        cmd.Parameters.Add("@STR_ERROR", OleDb.OleDbType.VarChar, 255).Direction = System.Data.ParameterDirection.Output
                        cmd.ExecuteNonQuery()
                        If cmd.Parameters("@STR_ERROR").Value <> "OK" Then
                            _Error = cmd.Parameters("@STR_ERROR").Value
                        End If
                    Catch ex As Exception
                        ' The inner Catch covers only the call itself. The outer Catch below
                        ' covers setting up the helper and opening the connection, and it joins
                        ' its text with "<BR>" instead of CrLf.
                        _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message()
                    Finally
                        dc.CerrarConexion(cmd.Connection)
                        cmd.Dispose()
                    End Try
                Else
                    _Error = dc.getError
                End If
            Catch ex As Exception
                _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema.<BR>" & ex.Message()
            End Try
        End If
    End Sub
    Public Sub Eliminar()
        _Error = ""
        ' Only the province code is checked, and the region is sent as it stands, even when it is
        ' 0.
        If _IDProvincia = 0 Then
            _Error = "Debe ingresar código de la Provincia (campo numerico de dos digitos enteros)."
            Exit Sub
        End If
        Dim dc As New Conection.Conexion
        Dim cmd As New System.Data.OleDb.OleDbCommand
        Try
            dc.Str_Conexion = _strConexion
            cmd.Connection = dc.AbrirConexion
            If dc.Conexion_Exitosa Then
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "admi_Elimina_Provincia"
                cmd.Parameters.Add("@id_Region", OleDb.OleDbType.Integer, 4).Value = _IDRegion
                cmd.Parameters.Add("@id_Provincia", OleDb.OleDbType.Integer, 4).Value = _IDProvincia
                cmd.Parameters.Add("@STR_ERROR", OleDb.OleDbType.VarChar, 255).Direction = System.Data.ParameterDirection.Output
                cmd.ExecuteNonQuery()
                If cmd.Parameters("@STR_ERROR").Value <> "OK" Then
                    _Error = cmd.Parameters("@STR_ERROR").Value
                End If
            Else
                _Error = dc.getError
            End If
        Catch ex As Exception
            _Error = "Existen problemas al actualizar BD. Contáctese con el Administrador del Sistema." & vbCrLf & ex.Message()
        Finally
            ' Also runs when opening failed, in which case cmd.Connection holds whatever
            ' AbrirConexion returned.
            dc.CerrarConexion(cmd.Connection)
            cmd.Dispose()
        End Try
    End Sub
    Public Sub Llenar_cboProvincias(ByVal cbo As System.Web.UI.WebControls.DropDownList, ByVal Region As Integer)
        Try
            ' Forces ascending, alphanumeric and unfiltered settings so that every province of the
            ' region is listed. These overwrite the caller's search settings and are not restored
            ' afterwards.
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            _Nombre = "" : _Capital = ""
            _IDRegion = Region
            ' BuscarMasivo does not clear the dataset, so clearing here keeps earlier rows out of
            ' the list.
            dsDataSet.Clear()
            BuscarMasivo()
            cbo.DataSource = dsDataSet.Tables(0)
            cbo.DataTextField = "PROV_DESCRIPCION"
            cbo.DataValueField = "PROV_ID_PROVINCIA"
            cbo.DataBind()
            ' The placeholder is inserted after DataBind so binding cannot replace it. Its value 0
            ' becomes "0", which Buscar and Eliminar reject as no province.
            cbo.Items.Insert(0, "-- vacio --")
            cbo.Items(0).Value = 0
        Catch ex As Exception
            _Error = ex.Message()
        End Try
    End Sub
    ''' <summary>
    ''' Each item is plain text: the description, 200 spaces, "|" and the id. For example, a
    ''' province with id 5 shows its name, then the padding, then "|5". The id is read back by
    ''' splitting on "|".
    ''' </summary>
    Public Sub Llenar_cboProvinciaWinForms(ByRef cbo As System.Windows.Forms.ComboBox, ByVal Region As Integer)
        Dim i As Integer
        Try
            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            _Nombre = "" : _Capital = ""
            _IDRegion = Region
            dsDataSet.Clear()
            BuscarMasivo()
            ' The list is cleared only when rows came back, so an empty result leaves the previous
            ' items in place.
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                cbo.Items.Clear()
                For i = 0 To dsDataSet.Tables(0).Rows.Count - 1
                    cbo.Items.Add(dsDataSet.Tables(0).Rows(i).Item("prov_descripcion") & Space(200) & "|" & dsDataSet.Tables(0).Rows(i).Item("prov_id_provincia"))
                Next
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message()
        Finally
        End Try
    End Sub
    Public Sub Llenar_cboProvinciaWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByVal IDRegion As Integer)
        ' The backups let the caller's search settings survive the fixed list query. The region
        ' backup is a String, so an id of 7 goes to "7" and converts back to 7.
        Dim respaldoIDRegion As String
        Dim respaldoBBuscarTXT As String
        Dim respaldoBOrden As String
        Dim respaldoBForma As String
        Dim respaldoCapital As String
        Try
            respaldoBOrden = _BOrden
            respaldoCapital = _Capital
            respaldoBForma = _BForma
            respaldoBBuscarTXT = _BBuscarTXT
            respaldoIDRegion = _IDRegion
            _IDRegion = IDRegion

            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            _Capital = ""
            ' A bound ComboBox does not allow its Items to be changed, so the DataSource is
            ' released before Items.Clear.
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            dsDataSet.Clear()
            BuscarMasivo()
            ' The settings are restored right after the query, but dsDataSet keeps the rows for
            ' the binding below.
            _IDRegion = respaldoIDRegion
            _BOrden = respaldoBOrden
            _BForma = respaldoBForma
            _BBuscarTXT = respaldoBBuscarTXT
            _Capital = respaldoCapital

            ' The list is bound only when rows exist. Otherwise it stays empty after the clear
            ' above.
            If dsDataSet.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = dsDataSet.Tables(0)
                cbo.DisplayMember = "prov_descripcion"
                cbo.ValueMember = "prov_id_provincia"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's dataset instead of dsDataSet and runs the query itself, so dsDataSet is
    ''' left as it was. Only the region is restored. Order, form, text and capital keep the list
    ''' values after the call.
    ''' </summary>
    Public Sub Llenar_cboProvinciaWForms(ByRef cbo As System.Windows.Forms.ComboBox, ByVal IDRegion As Integer, ByRef ds As System.Data.DataSet)
        Dim dc As Conection.Conexion
        Dim DA As System.Data.OleDb.OleDbDataAdapter
        Dim respaldoIDRegion As String
        Try
            respaldoIDRegion = _IDRegion
            _IDRegion = IDRegion

            _BOrden = "A"
            _BForma = "A"
            _BBuscarTXT = ""
            _Capital = ""
            cbo.DataSource = Nothing
            cbo.Items.Clear()
            ds.Clear()
            dc = New Conection.Conexion
            dc.Str_Conexion = _strConexion
            _Conn = dc.AbrirConexion
            DA = New System.Data.OleDb.OleDbDataAdapter("admi_Buscar_Provincias @IdRegion=?, @idProvincia=0, @Buscar=?, @Orden=?, @Forma=?, @Capital=?", _Conn)
            DA.SelectCommand.Parameters.AddWithValue("@IdRegion", _IDRegion)
            DA.SelectCommand.Parameters.AddWithValue("@Buscar", If(_BBuscarTXT, ""))
            DA.SelectCommand.Parameters.AddWithValue("@Orden", If(_BOrden, ""))
            DA.SelectCommand.Parameters.AddWithValue("@Forma", If(_BForma, ""))
            DA.SelectCommand.Parameters.AddWithValue("@Capital", If(_Capital, ""))
            ' Restoring before Fill is possible because AddWithValue has already captured the
            ' region value.
            _IDRegion = respaldoIDRegion
            DA.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                cbo.DataSource = ds.Tables(0)
                cbo.DisplayMember = "prov_descripcion"
                cbo.ValueMember = "prov_id_provincia"
            End If
        Catch ex As Exception
            _Error = "Error al llenar ComboBox." & vbCrLf & ex.Message()
        Finally
            ' dc is still Nothing if an exception occurs before the helper is created, so the
            ' guard skips closing in that case.
            If dc IsNot Nothing Then dc.CerrarConexion(_Conn)
        End Try
    End Sub
End Class
